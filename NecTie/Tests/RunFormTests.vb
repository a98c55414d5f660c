Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' The program keeps its antenna in module globals: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs MiniNEC from its form as the buttons do: Begin, then Calculate on the Currents, Far Field
''' and Near Field tabs, with each "Save ... to file" box ticked.
''' </summary>
Public Class RunFormTests

    ''' <summary>
    ''' Calls a private event handler by name, with no sender and empty args, as a button click
    ''' would reach it.
    ''' </summary>
    Private Shared Sub Press(ByVal f As Form, ByVal handler As String)
        f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Imports a half-wave dipole deck, as Import Nec does.</summary>
    Private Shared Sub ImportDipole()
        mydecimal = "."
        Dim deck As String = Path.GetTempFileName()
        ' Ten segments along z from -0.25 to 0.25, fed on segment 5; at 299.792458 MHz the 0.5 m
        ' wire is a half wave.
        File.WriteAllText(deck, "GW 1 10 0 0 -0.25 0 0 0.25 0.001" & vbLf & "EX 0 1 5 0 1 0" & vbLf & "FR 0 1 0 0 299.792458 0" & vbLf)
        Assert.True(parsefile(deck))
    End Sub

    <Fact>
    Public Sub BeginCurrentsFarAndNearFieldsFillConsoleAndFiles()
        ImportDipole()
        Dim cf As String = Path.GetTempFileName(), ff As String = Path.GetTempFileName(), nf As String = Path.GetTempFileName()
        OutputToConsole = True
        Dim f As MNrunFM = NecTie.My.MyProject.Forms.MNrunFM    ' the instance that MNio prints to
        Try
            f.Show()
            Press(f, "BeginB_Click")
            ' Begin reports 9 pulses for the 10-segment wire.
            Assert.Contains("NO. OF PULSES: 9", f.ConsoleTB.Text)
            f.COutputCB.Checked = True : f.CFileTB.Text = cf
            Press(f, "CalcB_Click")
            ' The regex takes the real and imaginary parts from the IMPEDANCE line; the ranges
            ' bracket a half-wave dipole's feed impedance.
            Dim z = Text.RegularExpressions.Regex.Match(f.ConsoleTB.Text, "IMPEDANCE = \(\s*(\S+) ,\s*(\S+)J\)")
            Assert.InRange(Double.Parse(z.Groups(1).Value), 75, 92)
            Assert.InRange(Double.Parse(z.Groups(2).Value), 35, 60)
            Assert.Equal(10, File.ReadAllLines(cf).Length)
            ' The far-field power box must show the global PWR that the currents run left.
            Assert.Equal(CDec(PWR), f.FFPWRNUD.Value, 3)

            f.ZAInitNUD.Value = 0 : f.ZAIncNUD.Value = 10 : f.ZANumNUD.Value = 19
            ' 19 zenith angles (0 to 180 in steps of 10) times 2 azimuths (0 and 90) give the 38
            ' field points; the saved file holds one more line, 39.
            f.AAInitNUD.Value = 0 : f.AAIncNUD.Value = 90 : f.AANumNUD.Value = 2
            f.DBIRB.Checked = True
            f.FFFileCB.Checked = True : f.FFFileTB.Text = ff
            Press(f, "FFCalcB_Click")
            Assert.Equal(38, NumFPoints)
            Assert.InRange(getmax(Field).Total, 2.0, 2.3)
            ' The dBi peak lies between 2.0 and 2.3 at zenith 90, broadside to the vertical wire.
            Assert.Equal(90.0, getmax(Field).Theta)
            Assert.True(f.PatViewB.Enabled)
            Assert.Contains("MAXIMUM GAIN", f.ConsoleTB.Text)
            Assert.Equal(39, File.ReadAllLines(ff).Length)

            f.EFieldRB.Checked = True
            f.XCOInitNUD.Value = 0.1D : f.XCONumbNUD.Value = 1
            f.YCOInitNUD.Value = 0 : f.YCONumbNUD.Value = 1
            ' One x, one y and three z points (0, 0.1, 0.2) give three near-field points; the
            ' saved file holds four lines.
            f.ZCOInitNUD.Value = 0 : f.ZCOIncrNUD.Value = 0.1D : f.ZCONumbNUD.Value = 3
            f.NFFileCB.Checked = True : f.NFFileTB.Text = nf
            Press(f, "NFCalcB_Click")
            Assert.Contains("NEAR ELECTRIC FIELDS", f.ConsoleTB.Text)
            Assert.Equal(4, File.ReadAllLines(nf).Length)
        Finally
            f.Close()
            ' With no arguments, FileClose closes every file number the runs may have left open.
            FileClose()
        End Try
    End Sub

    <Fact>
    Public Sub BeginPutsASourceOnAOneSegmentTipOnItsOwnPulse()
        ' Wire 2, one segment, has a free start and its end on wire 1's start: its only pulse is 9.
        mydecimal = "."
        Dim deck As String = Path.GetTempFileName()
        File.WriteAllText(deck, "GW 1 9 0 0 -0.2 0 0 0.25 0.001" & vbLf & "GW 2 1 0 0 -0.25 0 0 -0.2 0.001" & vbLf &
                          "EX 0 2 1 0 1 0" & vbLf & "FR 0 1 0 0 299.792458 0" & vbLf)
        Assert.True(parsefile(deck))
        OutputToConsole = True
        Dim f As MNrunFM = NecTie.My.MyProject.Forms.MNrunFM
        Try
            f.Show()
            Press(f, "BeginB_Click")
            ' The range 0 TO 9 and the voltage line on pulse 9 show that the source was placed on
            ' the tip wire's single pulse rather than dropped.
            Assert.Contains("0 TO 9", f.ConsoleTB.Text)
            Assert.Contains("PULSE 9   VOLTAGE", f.ConsoleTB.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SweepWithFileOutputWritesEveryRunToTheFile()
        ImportDipole()
        Dim fo As String = Path.GetTempFileName()
        Dim f As MNrunFM = NecTie.My.MyProject.Forms.MNrunFM
        Try
            f.Show()
            f.OutputCB.Checked = True : f.FileTB.Text = fo
            Press(f, "Button1_Click")
        Finally
            ' Cancelling ends the sweep dialog, and OutputToConsole is set back so later tests
            ' print to the console again.
            Press(f, "Cancel_Button_Click") : OutputToConsole = True
        End Try
        ' The file must hold 28 IMPEDANCE lines, one for each run the sweep made.
        Assert.Equal(28, Text.RegularExpressions.Regex.Matches(File.ReadAllText(fo), "IMPEDANCE =").Count)
    End Sub

    <Fact>
    Public Sub ViewPatternDrawsTheListedAngles()
        ' Zenith 10 to 90 and azimuth 0 to 350, both in steps of 10: no zenith 0.
        ReDim Field(323)
        For i As Integer = 0 To 323
            Field(i).Theta = 10 + 10 * (i \ 36) : Field(i).Phi = 10 * (i Mod 36)
        Next
        NumFPoints = 324 : currentTheta = 0 : currentPhi = 0
        Dim g As genplot = NecTie.My.MyProject.Forms.genplot, shown As String = ""
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The click blocks while genplot is open, so the timer reads its
                               ' first zenith item and its title, then closes it to let the click
                               ' return.
                               t.Stop() : shown = g.ThetaCB.SelectedItem & " " & g.PPlot1.Text : g.Close()
                           End Sub
        t.Start()
        Try
            Press(NecTie.My.MyProject.Forms.MNrunFM, "PatViewB_Click")
        Finally
            t.Stop()
        End Try
        Assert.Equal("10 Gain Vs Azimuth @ Zenith =10.0 Degs", shown)
        ' 36 azimuths per zenith cut give PatternT its 36 entries.
        Assert.Equal(36, PatternT.Length)
    End Sub

    <Fact>
    Public Sub ViewPatternAfterBeginAsksForAFarFieldFirst()
        ImportDipole()
        ReDim Field(0) : NumFPoints = 1    ' the field point left by the last window's far field
        OutputToConsole = True
        Dim f As MNrunFM = NecTie.My.MyProject.Forms.MNrunFM, shown As String = ""
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim b As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               shown = b.GetType().Name : b.Close()
                           End Sub
        Try
            f.Show()
            Press(f, "BeginB_Click")
            t.Start()
            Press(f, "PatViewB_Click")
        Finally
            t.Stop() : f.Close()
        End Try
        Assert.Equal(0, NumFPoints)
        ' After Begin and the click, NumFPoints is 0, and the form the timer found on top is a
        ' message box, not the plot.
        Assert.Equal("MessageBoxForm", shown)
    End Sub
End Class
