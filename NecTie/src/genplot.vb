' Renders two PolarPlot objects side by side under a centred title, followed by a line reporting
' the maximum gain and its direction. The same layout is produced on three surfaces: the PlotArea
' paint handler, a printed page, and a 640x480 bitmap placed on the clipboard. Each routine
' recomputes its layout from scratch and reads the public fields, so callers set PPlot1, PPlot2,
' MaxGain, MGTheta, MGPhi and gainopt before the form is shown. The update button and the end of a
' resize both hand Field to updateplot; the update button first reads the chosen theta and phi
' from the combo boxes.
Imports System.Drawing.Printing

Public Class genplot

#Region "Declarations"

    Public PPlot1 As New PolarPlot
    Public PPlot2 As New PolarPlot
    Public BeamE As Single = 0
    Public BeamH As Single = 0
    Public MaxGain As Double = 0
    Public MGTheta As Double = 0
    Public MGPhi As Double = 0

    Public Freq As Single = 1.0

    ''' <summary>
    ''' Only the value 0 switches the gain line to dBd by subtracting dBi2dBd from MaxGain; any
    ''' other value shows MaxGain unchanged as dBi.
    ''' </summary>
    Public gainopt As Integer = 1  'dBi; 0 gives dBd


    ''' <summary>
    ''' Heading is measured in every layout to reserve a row of vertical space, but no routine draws
    ''' it.
    ''' </summary>
    Public Heading As String = "Set the Heading"

    Dim mydata(,) As Single

    Dim PrintPageSettings As New Printing.PageSettings
    Dim PrintFont As New Font("Courier New", 12)
#End Region

    Private Sub PlotArea_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PlotArea.Paint
        Dim g As Graphics
        g = e.Graphics
        Dim MyFont As New Font("Arial", 12)
        Dim MyFont2 As New Font("Arial", 10)
        Dim MyLine As String = ""
        Dim ypos As Integer
        Dim xsize As Integer, ysize As Integer, Size As SizeF
        ypos = 0

        ' The title is the form's Text, built in genplot_Load, and is centred on the horizontal
        ' midpoint of PlotArea.
        Size = g.MeasureString(Text, MyFont)
        g.DrawString(Text, MyFont, Brushes.Black, PlotArea.Left + (PlotArea.Width / 2) - (Size.Width / 2), ypos)
        ypos = ypos + Size.Height + 1

        Size = g.MeasureString(Heading, MyFont)
        ypos = ypos + Size.Height + 1
        ' Each plot is a square half the PlotArea width, so the second sits exactly one plot width
        ' to the right; a 600 pixel wide area gives two 300x300 squares at Left and Left+300.
        xsize = CInt(PlotArea.Width / 2)
        ysize = xsize
        PPlot1.Paintme(g, ypos, PlotArea.Left, xsize, ysize)
        PPlot2.Paintme(g, ypos, PlotArea.Left + ysize, xsize, ysize)
        ' Because the plots are square, their width is also the height to skip before drawing the
        ' gain line.
        ypos = ypos + xsize

        If (gainopt = 0) Then
            ' "#0.##" keeps at most two decimals, so MaxGain 8.15 prints as 8.15 and 8.0 as 8, and
            ' "##0.#" shows angles such as 90 with no decimals.
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain - dBi2dBd, "#0.##") + "dBd at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        Else
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain, "#0.##") + "dBi at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        End If
        Size = g.MeasureString(MyLine, MyFont2)
        g.DrawString(MyLine, MyFont2, Brushes.Black, PlotArea.Left + (PlotArea.Width / 2) - (Size.Width / 2), ypos)
        ypos = ypos + Size.Height + 1
        MyFont.Dispose()
        MyFont2.Dispose()
    End Sub

    Private Sub genplot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim title As String = ""

        title = My.Application.Info.Title + " " + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + "." + _
            My.Application.Info.Version.Build.ToString
        title = title + "   " + My.Application.Info.Copyright
        Text = title
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' The Exit menu reports OK to the code that showed this form, while Button1 closes it
        ' without setting a result.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' Errors from the print dialog or from printing are shown in a message box instead of
        ' propagating out of the menu handler.
        Try
            PrintDocument1.DefaultPageSettings = PrintPageSettings
            PrintDialog1.Document = PrintDocument1
            Dim result As DialogResult = PrintDialog1.ShowDialog()
            ' If the result is OK then print the document.
            If (result = DialogResult.OK) Then
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics
        g = e.Graphics

        Dim xsize As Integer, ysize As Integer

        Dim MyFont As New Font("Arial", 12)

        Dim mywidth As Integer, myheight As Integer

        Dim leftedge As Integer, topedge As Integer
        Dim MyFont2 As New Font("Arial", 10)
        Dim MyLine As String = ""

        Dim temp As Integer
        Dim ypos As Integer

        Dim txtsize As SizeF

        With PrintDocument1.DefaultPageSettings
            ' The printable area is the paper size minus the margins, in hundredths of an inch;
            ' Letter paper (850x1100) with 100 margins gives 650x900.
            myheight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            mywidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            leftedge = .Margins.Left
            topedge = .Margins.Top
        End With
        ' PaperSize stays in portrait orientation, so in landscape the width and height are
        ' swapped; the 650x900 example becomes 900 wide.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            temp = myheight
            myheight = mywidth
            mywidth = temp
        End If

        ypos = topedge
        txtsize = g.MeasureString(Text, MyFont)
        g.DrawString(Text, MyFont, Brushes.Black, leftedge + (mywidth / 2) - (txtsize.Width / 2), ypos)
        ypos = ypos + txtsize.Height + 1

        txtsize = g.MeasureString(Heading, MyFont)
        ypos = ypos + txtsize.Height + 1
        ' The plots are narrowed by 20 units each; with a 650 width, xsize is 325 - 20 = 305.
        xsize = CInt((mywidth / 2) - 20)
        ysize = xsize
        PPlot1.Paintme(g, ypos, leftedge, xsize, ysize)
        PPlot2.Paintme(g, ypos, leftedge + ysize, xsize, ysize)
        ypos = ypos + xsize

        If (gainopt = 0) Then
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain - dBi2dBd, "#0.##") + "dBd at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        Else
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain, "#0.##") + "dBi at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        End If
        txtsize = g.MeasureString(MyLine, MyFont2)
        g.DrawString(MyLine, MyFont2, Brushes.Black, leftedge + (mywidth / 2) - (txtsize.Width / 2), ypos)
        ypos = ypos + txtsize.Height + 1
        MyFont.Dispose()
        MyFont2.Dispose()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' The clipboard image has a fixed size regardless of the window size, and it is filled
        ' with white because a new 32bppArgb bitmap starts transparent.
        Dim newimage As New Bitmap(640, 480, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(newimage)
        Dim MyFont As New Font("Arial", 12)
        Dim MyFont2 As New Font("Arial", 10)
        Dim MyLine As String = ""
        Dim xsize As Integer, ysize As Integer, Size As SizeF
        g.FillRectangle(Brushes.White, 0, 0, newimage.Width, newimage.Height)
        Dim ypos As Integer
        ypos = 0

        Size = g.MeasureString(Text, MyFont)
        g.DrawString(Text, MyFont, Brushes.Black, (newimage.Width / 2) - (Size.Width / 2), ypos)
        ypos = ypos + Size.Height + 1

        Size = g.MeasureString(Heading, MyFont)
        ypos = ypos + Size.Height + 1
        ' With a 640 width, each plot is 300 square, drawn at x 10 and 310, so the pair ends at
        ' 610.
        xsize = CInt((newimage.Width / 2) - 20)
        ysize = xsize
        PPlot1.Paintme(g, ypos, 10, xsize, ysize)
        PPlot2.Paintme(g, ypos, 10 + ysize, xsize, ysize)
        ypos = ypos + xsize

        If (gainopt = 0) Then
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain - dBi2dBd, "#0.##") + "dBd at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        Else
            MyLine = "Gain Relative to Maximum Gain of " + Format(MaxGain, "#0.##") + "dBi at " _
        + Format(MGTheta, "##0.#") + " , " + Format(MGPhi, "##0.#") + " Degrees"
        End If
        Size = g.MeasureString(MyLine, MyFont2)
        g.DrawString(MyLine, MyFont2, Brushes.Black, (newimage.Width / 2) - (Size.Width / 2), ypos)
        ypos = ypos + Size.Height + 1
        ' The Graphics object is released before the bitmap is placed on the clipboard.
        g.Dispose()
        MyFont.Dispose()
        MyFont2.Dispose()

        ' Passing True keeps the image on the clipboard after the application exits; the
        ' clipboard holds the bitmap, so it is not disposed here.
        Clipboard.SetDataObject(newimage, True)
    End Sub

    Private Sub UDBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UDBut.Click

        ' Both combo boxes need a selected item, because an index of -1 cannot be used to read
        ' Items.
        currentTheta = Val(ThetaCB.Items(ThetaCB.SelectedIndex))
        currentPhi = Val(PhiCB.Items(PhiCB.SelectedIndex))

        updateplot(Field)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub genplot_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' Redrawing only at the end of a resize avoids recomputing the plots for every
        ' intermediate size while the user drags.
        updateplot(Field)
    End Sub
End Class
