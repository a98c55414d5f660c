Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The start window, the antenna view and the About box, each shown as the program shows it.
''' The test code never reads My.Application.Info itself: the program's own first read must fix it
''' to the NecTie assembly.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub StartShowsMNFormEmptyAtOneMetreInFreeSpace()
        MyAntenna = Nothing                     ' as at program start
        Dim app = NecTie.My.MyProject.Application
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim f As MNForm = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        Try
            f.Show()
            Assert.Equal("NecTie by MELRATRA  Version " & GetType(MNForm).Assembly.GetName().Version.ToString(), f.Text)
            Assert.Equal(299.792458D, f.FreqNUD.Value)
            Assert.True(f.FSRB.Checked)
            Assert.Equal(299.792458, MyAntenna.FrequencyM)
            Assert.Equal(1, MyAntenna.Env.FreeSpaceFlag)
            Assert.NotNull(MyAntenna.Geom.Wires)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ViewGeometryDrawsWireAndSource()
        mydecimal = "."
        Dim deck As String = Path.GetTempFileName()
        ' One wire along x from 0 to 1 m, fed at 25 % (the middle of segment 3 of 10).
        File.WriteAllText(deck, "GW 1 10 0 0 0 1 0 0 0.001" & vbLf & "EX 0 1 3 0 1 0" & vbLf & "FR 0 1 0 0 299.792458 0" & vbLf)
        Assert.True(parsefile(deck))
        Dim v As New NECViewer
        Try
            v.Show()
            v.PlotArea.Size = New Size(440, 440)
            Using bmp As New Bitmap(440, 440)
                v.PlotArea.DrawToBitmap(bmp, New Rectangle(0, 0, 440, 440))
                ' x runs down to the right at 30 degrees and fills the 400 pixels inside the margin:
                ' the point at x is (220 + 400 (x - 0.5), 220 + 400 tan 30 (x - 0.5)).
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(120, 162).ToArgb())
                Assert.Contains(Color.Black.ToArgb(), Enumerable.Range(276, 4).Select(Function(y) bmp.GetPixel(320, y).ToArgb()))
            End Using
        Finally
            v.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTitleVersionAndCopyright()
        Dim a As New AboutBox1
        Try
            a.Show()
            Assert.Equal("NecTie", a.LabelProductName.Text)
            Assert.Equal("Version " & GetType(AboutBox1).Assembly.GetName().Version.ToString(), a.LabelVersion.Text)
            Assert.Equal("Copyright © MELRATRA", a.LabelCopyright.Text)
        Finally
            a.Close()
        End Try
    End Sub
End Class
