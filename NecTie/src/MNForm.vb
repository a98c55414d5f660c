''' <summary>
''' Main window of an antenna model editor: the controls edit the shared MyAntenna model, and the
''' buttons open modal dialogs, run imports and exports through import, or convert the model. Data
''' moves two ways. updateenv copies the environment choice, frequency and comments from the
''' controls into MyAntenna before most actions, and LoadValues copies MyAntenna back into the
''' controls after an import. Each dialog is a default form instance that is disposed after
''' ShowDialog, so the next access creates a fresh form. Several handlers fire one another: setting
''' a radio button or LoadsCB raises its CheckedChanged handler.
''' </summary>
Public Class MNForm

    Private Sub NecInB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NecInB.Click
        ' Runs first so that the import and the LoadValues refresh after it start from the model
        ' as currently edited.
        updateenv()
        import.NECin()
        LoadValues()
    End Sub
    Private Sub ViewB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewB.Click
        updateenv()
        NECViewer.ShowDialog()
        ' Disposing the default instance makes the next NECViewer reference build a new form, so
        ' no state carries over between openings.
        NECViewer.Dispose()
    End Sub
    Private Sub GeomB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeomB.Click
        updateenv()
        WiresFM.ShowDialog()
        WiresFM.Dispose()
    End Sub
    Private Sub MediaB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediaB.Click
        updateenv()
        MediaFM.ShowDialog()
        MediaFM.Dispose()
    End Sub

    Sub LoadValues()

        ' A nonzero wire count means a model is present and is shown. Otherwise every model array
        ' and count is reset to an empty free-space model.
        If MyAntenna.Geom.NoWires <> 0 Then
            ' FrequencyM must lie within FreqNUD's range of 0.01 to 20000, or NumericUpDown
            ' throws. The 0 left by an import without a frequency takes the 299.792458 MHz default.
            If MyAntenna.FrequencyM = 0 Then MyAntenna.FrequencyM = SoL
            FreqNUD.Value = MyAntenna.FrequencyM
            ' Lines are joined with CrLf, e.g. NumComments 2 gives Comments(0) & vbCrLf &
            ' Comments(1).
            If MyAntenna.NumComments > 0 Then
                CommentsTB.Text = MyAntenna.Comments(0)
                For J = 1 To MyAntenna.NumComments - 1
                    CommentsTB.Text &= (vbCrLf & MyAntenna.Comments(J))
                Next
            Else
                CommentsTB.Text = ""
            End If
            ' FreeSpaceFlag is tested first, so a free-space model shows FSRB even when NumMedia
            ' is nonzero.
            If MyAntenna.Env.FreeSpaceFlag = 1 Then
                FSRB.Checked = True
            ElseIf MyAntenna.Env.NumMedia = 0 Then
                PCGRB.Checked = True
            Else
                DGMRB.Checked = True
            End If
            ' Setting Checked fires LoadsCB_CheckedChanged, which enables or disables LoadsB.
            If MyAntenna.NumLoads <> 0 Then LoadsCB.Checked = True Else LoadsCB.Checked = False
        Else
            ' init data 
            ReDim MyAntenna.Env.EMedia(1)
            ' Each array gets upper bound 1, which is two elements, and its previous contents are
            ' discarded.
            ReDim MyAntenna.Geom.Wires(1)
            ReDim MyAntenna.Sources(1)
            ReDim MyAntenna.Loads(1)
            ReDim MyAntenna.Comments(1)

            ' Assigning Value raises FreqNUD_ValueChanged when the value differs, which copies it
            ' into FrequencyM.
            FreqNUD.Value = 299.792458D
            MyAntenna.FrequencyM = SoL
            MyAntenna.Env.FreeSpaceFlag = 1
            ' Checking FSRB can raise FSRB_CheckedChanged and so updateenv, which copies comments
            ' from the textbox; the counts zeroed below come after it and override that copy.
            FSRB.Checked = True
            MyAntenna.Geom.NoWires = 0
            MyAntenna.Env.NumMedia = 0
            MyAntenna.NumComments = 0
            MyAntenna.NumLoads = 0
            MyAntenna.NumSources = 0
            FSRB.Checked = True
        End If
        LastFileL.Text = "Last File Imported or Exported = " & LastFile
    End Sub

    Private Sub MNForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' main routine to display =GUI and initialize stuff    
        Dim ci As System.Globalization.CultureInfo
        Dim nfi As System.Globalization.NumberFormatInfo
        ' mydecimal takes the current culture's separator, e.g. "," under de-DE and "." under
        ' en-US.
        ci = New System.Globalization.CultureInfo(System.Threading.Thread.CurrentThread.CurrentCulture.ToString())
        nfi = ci.NumberFormat
        mydecimal = nfi.NumberDecimalSeparator
        nfi = Nothing
        ci = Nothing
        Text = My.Application.Info.Title & String.Format(" by MELRATRA  Version {0}", My.Application.Info.Version.ToString)
        LoadValues()
    End Sub

    Private Sub FSRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSRB.CheckedChanged
        ' All three handlers fire for both the button being unchecked and the one being checked,
        ' so one switch runs updateenv twice. MediaB stays enabled only while DGMRB is selected.
        MediaB.Enabled = DGMRB.Checked
        updateenv()
    End Sub

    Private Sub DGMRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGMRB.CheckedChanged
        MediaB.Enabled = DGMRB.Checked
        updateenv()
    End Sub

    Private Sub PCGRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PCGRB.CheckedChanged
        MediaB.Enabled = DGMRB.Checked
        updateenv()
    End Sub

    Sub updateenv()

        ' With DGMRB selected, NumMedia is left as the media dialog set it; only PCGRB and FSRB
        ' zero it.
        If FSRB.Checked Then MyAntenna.Env.FreeSpaceFlag = 1 : MyAntenna.Env.NumMedia = 0
        If FSRB.Checked = False Then
            MyAntenna.Env.FreeSpaceFlag = -1
            If PCGRB.Checked Then MyAntenna.Env.NumMedia = 0
        End If
        LastFileL.Text = "Last File Imported or Exported = " & LastFile
        MyAntenna.FrequencyM = FreqNUD.Value
        ' An empty textbox has no lines, so UBound is -1 and NumComments becomes 0. With 3 lines,
        ' Comments gets upper bound 3, and indices 0 to 2 are filled.
        MyAntenna.NumComments = UBound(CommentsTB.Lines) + 1
        ReDim MyAntenna.Comments(MyAntenna.NumComments)
        For J = 0 To MyAntenna.NumComments - 1
            MyAntenna.Comments(J) = CommentsTB.Lines(J)
        Next

    End Sub
  
    Private Sub LoadsCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadsCB.CheckedChanged
        LoadsB.Enabled = LoadsCB.Checked
        ' Only the count is zeroed; the Loads array keeps its entries.
        If Not LoadsCB.Checked Then MyAntenna.NumLoads = 0
    End Sub

    Private Sub LoadsB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadsB.Click
        loadsFM.ShowDialog()
        loadsFM.Dispose()
    End Sub


    Private Sub SourceB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceB.Click
        updateenv()
        SourceFM.ShowDialog()
        SourceFM.Dispose()
    End Sub

    Private Sub MonoTapB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonoTapB.Click
        updateenv()
        ConvertToMonotaper()
    End Sub

    Private Sub ExpNECB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpNECB.Click
        updateenv()
        ' updateenv runs first so the export writes the frequency, comments and environment now
        ' shown.
        import.ExpNEC()
    End Sub

    Private Sub ExYC6B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExYC6B.Click
        updateenv()
        import.ExpYC()
    End Sub

    Private Sub YWinB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YWinB.Click
        ' If YWin leaves NoWires at 0, LoadValues resets the model to the empty defaults.
        import.YWin() : LoadValues()

    End Sub

    Private Sub RMNB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMNB.Click
        updateenv()
        MNrunFM.ShowDialog()
        MNrunFM.Dispose()
    End Sub

    Private Sub AntB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntB.Click
        import.AntWin()
        LoadValues()
    End Sub

    Private Sub FreqNUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqNUD.ValueChanged
        ' Keeps FrequencyM current on every change, even without a later updateenv.
        MyAntenna.FrequencyM = FreqNUD.Value
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        AboutBox1.ShowDialog()
        AboutBox1.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub ezinBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ezinBut.Click
        import.EZin()
        LoadValues()

    End Sub
End Class
