''' <summary>
''' Runs a calculation from a dialog. Begin sets up the output target, calls mnmain, and then
''' unlocks the current, near-field and far-field tabs, whose buttons call DoCurrents, NearField and
''' FarField. The Begun flag and the disabled tab pages keep the user on the first tab until a run
''' has started. A far-field run leaves its points in the shared Field and NumFPoints. The pattern
''' button is enabled only when points exist, and plotit splits them into distinct theta and phi
''' lists that drive genplot's two polar plots. Button1 repeats the whole run over a fixed ladder of
''' frequencies.
''' </summary>
Public Class MNrunFM
    Private Begun As Boolean = False
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' FileClose with no arguments closes every file opened through FileOpen, including the
        ' output file 3 opened by UpdateValues.
        FileClose()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        FileClose()
        Me.Close()
    End Sub
  
    Private Sub BrowseB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseB.Click
        ' If the user cancels, both the dialog name and the text box are cleared, so a later
        ' UpdateValues would be given an empty path plus ".OUT". On OK, a box holding "C:\run.txt"
        ' is offered to the dialog as "C:\run.OUT".
        With SaveFileDialog1
            .InitialDirectory = CurDir()
            .FileName = System.IO.Path.ChangeExtension(FileTB.Text, "OUT")
            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                FileTB.Text = .FileName
            Else
                .FileName = ""
                FileTB.Text = ""
            End If
        End With

    End Sub

    Private Sub OutputCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputCB.CheckedChanged
        If (OutputCB.Checked) Then
            FileTB.Enabled = True
            BrowseB.Enabled = True
        Else
            FileTB.Enabled = False
            BrowseB.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Called by Begin and Button1 before any calculation. It closes file 3 first so that a second
    ''' run can reopen the same number without a clash.
    ''' </summary>
    Public Sub UpdateValues()
        FileClose(3)
        If (OutputCB.Checked()) Then
            OutputToConsole = False
            ' The check tests whether the fourth character from the end is a dot. "run.out" passes
            ' unchanged, while "run" becomes "run.OUT". An extension shorter than three letters
            ' fails the test, so "a.b" becomes "a.b.OUT".
            If (Strings.Left(Strings.Right(FileTB.Text, 4), 1) <> ".") Then
                FileTB.Text = FileTB.Text + ".OUT"
            End If
            FileOpen(3, FileTB.Text, OpenMode.Output)
        Else
            OutputToConsole = True
        End If
    End Sub

    Private Sub MNrunFM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The box starts from the shared OutputToConsole flag, so the choice made on an earlier
        ' opening of the dialog is kept.
        OutputCB.Checked = Not OutputToConsole
        Dim i As Integer
        ' Pages 1 to 3 start disabled and page 0 stays usable, so the control needs at least four
        ' tab pages. Begin enables the same range.
        For i = 1 To 3
            TabControl1.TabPages(i).Enabled = False
        Next
        ConsoleTB.Text = ""
    End Sub

    Private Sub CalcB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcB.Click
        Cursor.Current = Cursors.WaitCursor
        DoCurrents()
        ' Setting Value outside 0 to 10000 throws, so PWR must be within that range. Copying
        ' it in makes the manual power start from the calculated value.
        NFPWRNUD.Value = PWR
        FFPWRNUD.Value = PWR
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NFCalcB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NFCalcB.Click
        Cursor.Current = Cursors.WaitCursor
        NearField()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FFCalcB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FFCalcB.Click
        ' The count is reset before FarField, so markPView reflects only what this run leaves in
        ' NumFPoints.
        NumFPoints = 0
        Cursor.Current = Cursors.WaitCursor
        FarField()
        Cursor.Current = Cursors.Default
       
        markPView()

    End Sub

    ''' <summary>
    ''' The order matters: the output target is chosen before mnmain writes anything, and the tabs
    ''' are unlocked and Begun is set only after mnmain returns.
    ''' </summary>
    Private Sub BeginB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeginB.Click
        Cursor.Current = Cursors.WaitCursor
        UpdateValues()
        ConsoleTB.Text = ""
        mnmain()
        Dim i As Integer
        For i = 1 To 3
            TabControl1.TabPages(i).Enabled = True
        Next
        Begun = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub COutputCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COutputCB.CheckedChanged
        If (COutputCB.Checked) Then
            CFileTB.Enabled = True
            CBrowseB.Enabled = True
        Else
            CFileTB.Enabled = False
            CBrowseB.Enabled = False
        End If
    End Sub

    Private Sub CBrowseB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBrowseB.Click
        With SaveFileDialog1
            .InitialDirectory = CurDir()
            .FileName = System.IO.Path.ChangeExtension(CFileTB.Text, "OUT")
            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                CFileTB.Text = .FileName
            Else
                .FileName = ""
                CFileTB.Text = ""
            End If
        End With
    End Sub

    Private Sub FFFileCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FFFileCB.CheckedChanged
        If (FFFileCB.Checked) Then
            FFFileTB.Enabled = True
            FFBrowseB.Enabled = True
        Else
            FFFileTB.Enabled = False
            FFBrowseB.Enabled = False
        End If
    End Sub

    Private Sub FFBrowseB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FFBrowseB.Click
        With SaveFileDialog1
            .InitialDirectory = CurDir()
            .FileName = System.IO.Path.ChangeExtension(FFFileTB.Text, "OUT")
            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                FFFileTB.Text = .FileName
            Else
                .FileName = ""
                FFFileTB.Text = ""
            End If
        End With
    End Sub

    Private Sub NFFileCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NFFileCB.CheckedChanged
        If (NFFileCB.Checked) Then
            NFFileTB.Enabled = True
            NFBrowseB.Enabled = True
        Else
            NFFileTB.Enabled = False
            NFBrowseB.Enabled = False
        End If
    End Sub

    Private Sub NFBrowseB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NFBrowseB.Click
        With SaveFileDialog1
            .InitialDirectory = CurDir()
            .FileName = System.IO.Path.ChangeExtension(NFFileTB.Text, "OUT")
            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                NFFileTB.Text = .FileName
            Else
                .FileName = ""
                NFFileTB.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' When the box is ticked the manual power box is locked; when it is cleared, the value copied
    ''' in by CalcB can be edited.
    ''' </summary>
    Private Sub NFUCPCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NFUCPCB.CheckedChanged
        If (NFUCPCB.Checked) Then
            NFPWRNUD.Enabled = False
        Else
            NFPWRNUD.Enabled = True
        End If
    End Sub

    Private Sub FFUCPCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FFUCPCB.CheckedChanged
        If (FFUCPCB.Checked) Then
            FFPWRNUD.Enabled = False
        Else
            FFPWRNUD.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The handler is wired to DBIRB but reads VPMRB. With VPMRB selected, the VPM group is enabled
    ''' and pattern viewing is switched off; otherwise markPView decides from the point count.
    ''' </summary>
    Private Sub DBIRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBIRB.CheckedChanged
        If (VPMRB.Checked) Then
            VPMGB.Enabled = True
            PatViewB.Enabled = False
        Else
            VPMGB.Enabled = False
            markPView()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Setting SelectedIndex back to 0 raises this event again, but with index 0 the test
        ' fails, so there is no loop.
        If (Begun = False And TabControl1.SelectedIndex <> 0) Then
            TabControl1.SelectedIndex = 0
            MsgBox("Please initialize or Begin before calculating Currents or Fields")
        End If
    End Sub

    'begin by making a file and writing the results to it

    
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Cursor.Current = Cursors.WaitCursor
        UpdateValues()
        ' With the box ticked UpdateValues has opened this path as file 3 already.
        If Not OutputCB.Checked Then FileOpen(4, FileTB.Text, OpenMode.Output)
        ConsoleTB.Text = ""

        ' Only the flag is set here and the tab pages are not enabled, so the tab guard lets
        ' selection through while pages 1 to 3 stay disabled unless Begin has run.
        Begun = True

        ' want to run the whole calculation, save frequency results, then  

        Dim i As Integer
        Dim f299 As Double = 299.8
        Dim f168 As Double = 168.5899
        Dim f94 As Double = 94.8051
        Dim f53 As Double = 53.3128

        ' Each pass runs mnmain and DoCurrents at four frequencies, and then all four are divided
        ' by ten. Seven passes give 28 runs; the first value goes 299.8, 29.98, and so on down to
        ' 0.0002998 on the last pass. FrequencyM must be set before mnmain for each run.
        For i = 1 To 7
            MyAntenna.FrequencyM = f299
            mnmain()
            DoCurrents()
           
            MyAntenna.FrequencyM = f168
            mnmain()
            DoCurrents()
         
            MyAntenna.FrequencyM = f94
            mnmain()
            DoCurrents()
    
            MyAntenna.FrequencyM = f53
            mnmain()
            DoCurrents()

            f299 = f299 / 10
            f168 = f168 / 10
            f94 = f94 / 10
            f53 = f53 / 10

        Next

        FileClose(4)

       
        Cursor.Current = Cursors.Default
    End Sub
 
    Private Sub PatViewB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PatViewB.Click
        ' The zero check guards plotit, which reads element 0 of the theta and phi lists and would
        ' fail on an empty set.
        If (NumFPoints = 0) Then
            MsgBox("No Field Points to View, You need to Calculate in dBi first")
        Else

            plotit(Field)
        End If
    End Sub

    Private Sub plotit(ByVal fld() As FieldPoint)

        Dim mp As FieldPoint
        mp = getmax(fld)
        Dim tvals() As Double
        Dim pvals() As Double
        tvals = getTvals(fld)
        pvals = getPvals(fld)
     

        ' NumPhi and NumTheta are the counts of distinct angles, not the number of field points. A
        ' 10 by 4 grid gives NumTheta 10 and NumPhi 4.
        NumPhi = UBound(pvals) + 1
        NumTheta = UBound(tvals) + 1

       
        genplot.ThetaCB.Items.Clear()
        genplot.PhiCB.Items.Clear()
       
        Dim i As Integer

        For i = 0 To UBound(tvals)
            genplot.ThetaCB.Items.Add(tvals(i))
        Next

        ' The first theta and phi are preselected and stored in currentTheta and currentPhi, so
        ' updateplot has a slice to draw before the user picks one.
        genplot.ThetaCB.SelectedIndex = 0
        currentTheta = tvals(0)

        For i = 0 To UBound(pvals)
            genplot.PhiCB.Items.Add(pvals(i))
        Next

        genplot.PhiCB.SelectedIndex = 0
        currentPhi = pvals(0)

        genplot.PPlot1.MajorDivRadial = 6
        genplot.PPlot1.MajorDivTheta = 12
        genplot.PPlot2.MajorDivRadial = 6
        genplot.PPlot2.MajorDivTheta = 12

        ' Both plots get the same maximum from getmax, so their scales and peak markers agree.
        genplot.PPlot1.Maxgain = mp.Total
        genplot.PPlot1.MGTheta = mp.Theta
        genplot.PPlot1.MGPhi = mp.Phi
        genplot.PPlot1.Text = "Zenith"

        genplot.PPlot2.Maxgain = mp.Total
        genplot.PPlot2.MGTheta = mp.Theta
        genplot.PPlot2.MGPhi = mp.Phi
        genplot.PPlot2.Text = "Azimuth"

        updateplot(fld)

        ' ShowDialog blocks until the plot window closes, and only then is genplot disposed.
        genplot.ShowDialog()

        genplot.Dispose()

    End Sub

    Private Function getmax(ByVal fld() As FieldPoint) As FieldPoint
        ' -1000 acts as a floor. The strict greater-than keeps the first of equal maxima. An empty
        ' array, or one whose totals are all at or below -1000, yields a new FieldPoint with Total
        ' -1000.
        Dim pmax As Double = -1000
        Dim j As Integer = -1
        Dim i As Integer
        For i = 0 To UBound(fld)
            If (fld(i).Total > pmax) Then
                pmax = fld(i).Total
                j = i
            End If
        Next

        If (j <> -1) Then
            getmax = fld(j)
        Else
            getmax = New FieldPoint
            getmax.Total = -1000

        End If

    End Function


    Private Function getTvals(ByVal fld() As FieldPoint) As Double()
        Dim i As Integer
        Dim tmp(UBound(fld)) As Double
        For i = 0 To UBound(fld)
            tmp(i) = fld(i).Theta

        Next

        ' Distinct compares the doubles exactly, so thetas 0, 0, 10, 10 give {0, 10}, but values
        ' differing in the last bit stay separate.
        getTvals = tmp.Distinct().ToArray()

    End Function

    Private Function getPvals(ByVal fld() As FieldPoint) As Double()
        Dim i As Integer
        Dim tmp(UBound(fld)) As Double
        For i = 0 To UBound(fld)
            tmp(i) = fld(i).Phi

        Next

        getPvals = tmp.Distinct().ToArray()
       
    End Function


    'pull out sets of polarpoints for given theta or given phi

    Private Function getTPat(ByVal fld() As FieldPoint, ByVal Tval As Double) As PolarPoint()

        Dim i As Integer
        Dim j As Integer
        Dim TArr() As PolarPoint
        ' The array starts with one element, so a value with no match returns a single default
        ' point rather than an empty array. The grow-by-one ReDim Preserve copies the array on
        ' each match.
        ReDim TArr(0)

        j = 0
        For i = 0 To UBound(fld)
            ' Exact equality is safe here because Tval comes from getTvals, which copied the same
            ' Theta values.
            If (fld(i).Theta = Tval) Then
                ReDim Preserve TArr(j)
                TArr(j).Angle = fld(i).Phi
                TArr(j).Magnitude = fld(i).Total
                j = j + 1
            End If
        Next

        getTPat = TArr

    End Function

    Private Function getPPat(ByVal fld() As FieldPoint, ByVal Pval As Double) As PolarPoint()

        Dim i As Integer
        Dim j As Integer
        Dim PArr() As PolarPoint
        ReDim PArr(0)

        j = 0
        For i = 0 To UBound(fld)
            ' This mirrors getTPat with the roles swapped: phi selects the slice and theta becomes
            ' the polar angle.
            If (fld(i).Phi = Pval) Then
                ReDim Preserve PArr(j)
                PArr(j).Angle = fld(i).Theta
                PArr(j).Magnitude = fld(i).Total
                j = j + 1
            End If
        Next

        getPPat = PArr

    End Function

    Private Sub markPView()
        ' This is the single place that enables the pattern button from the point count, and it is
        ' shared by the far-field calculation and the radio-button handler.
        If (NumFPoints > 0) Then
            PatViewB.Enabled = True
        Else
            PatViewB.Enabled = False
        End If

    End Sub
End Class
