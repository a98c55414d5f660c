''' <summary>
''' Edits the antenna's excitation sources in a working array, copying them in from MyAntenna on
''' load and back out only when OK is pressed, so Cancel leaves MyAntenna.Sources as it was. The
''' list box shows one tab-separated row per source, while four numeric editors show the fields of
''' the entry at index cursource. Moving to another source, by clicking the list or by changing the
''' source-number selector, goes through changeindex, which saves the editors into the old entry
''' before loading the new one. Leaving an editor commits just that field, and each edit ends in
''' updatelist, which rebuilds the rows and reselects the current one.
''' </summary>
Public Class SourceFM

    ''' <summary>
    ''' The upper bound is kept at or above the count, so at least one slot past the live sources at
    ''' indexes 0 to mynumsources-1 stays allocated.
    ''' </summary>
    Dim mysource(1) As Source
    Dim mynumsources As Integer = 1
    Dim cursource As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        MyAntenna.NumSources = mynumsources
        ' An upper bound equal to the count gives the antenna's array one unused trailing slot as
        ' well.
        ReDim MyAntenna.Sources(mynumsources)
        For i As Integer = 1 To mynumsources
            MyAntenna.Sources(i - 1) = mysource(i - 1)
        Next
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub InsB_Click(sender As Object, e As EventArgs) Handles InsB.Click
        mynumsources += 1
        SNoNUD.Maximum = mynumsources
        ReDim Preserve mysource(mynumsources)
        ' The new source is appended with defaults wire 1, position 50, magnitude 1, phase 0; the
        ' current selection stays where it was.
        With mysource(mynumsources - 1)
            .WireNo = 1
            .PPosn = 50
            .Magn = 1
            .Phase = 0
        End With
        updatelist()
    End Sub

    Private Sub Source_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SourceLB.UseTabStops = True
        SourceLB.UseCustomTabOffsets = True
        SourceLB.CustomTabOffsets.Clear()
        ' These offsets line up the five tab-separated columns that updatelist writes.
        SourceLB.CustomTabOffsets.AddRange(New Integer() {36, 76, 120, 176})
        SourceLB.Items.Clear()
        If Not MyAntenna.NumSources = 0 Then
            mynumsources = MyAntenna.NumSources
            ReDim mysource(mynumsources)
            For i As Integer = 1 To mynumsources
                mysource(i - 1) = MyAntenna.Sources(i - 1)
            Next
        Else
            mynumsources = 1
            With mysource(0)
                .WireNo = 1
                .PPosn = 50
                .Magn = 1
                .Phase = 0
            End With
        End If
        ' With no wires defined, the wire selector still gets a maximum of 1.
        If MyAntenna.Geom.NoWires = 0 Then
            WireNoNUD.Maximum = 1
        Else
            WireNoNUD.Maximum = MyAntenna.Geom.NoWires
        End If
        SNoNUD.Maximum = mynumsources
        cursource = 0
        updatelist()
    End Sub

    Private Sub SourceLB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SourceLB.SelectedIndexChanged
        Dim newid As Integer = SourceLB.SelectedIndex
        Dim oldid As Integer = cursource
        If Not newid = oldid Then
            changeindex(oldid, newid)
            ' This raises SNoNUD_ValueChanged, but changeindex has already set cursource to newid,
            ' so that call does nothing.
            SNoNUD.Value = 1 + newid
        End If
    End Sub


    Private Sub updatelist()
        SourceLB.Items.Clear()
        For i As Integer = 1 To mynumsources
            ' For example, source 2 on wire 3 at position 50 with magnitude 1 and phase 0 gives
            ' the row 2, 3, 50, 1.00, 0.00 split by tabs.
            SourceLB.Items.Add(i.ToString("##") + vbTab + mysource(i - 1).WireNo.ToString("##") + vbTab + mysource(i - 1).PPosn.ToString("##0") + vbTab + mysource(i - 1).Magn.ToString("##0.00") + vbTab + mysource(i - 1).Phase.ToString("##0.00"))
        Next

        WireNoNUD.Value = mysource(cursource).WireNo
        PPosNUD.Value = mysource(cursource).PPosn
        MagNUD.Value = mysource(cursource).Magn
        PhaseNUD.Value = mysource(cursource).Phase
        ' The selection event this raises finds the index equal to cursource and returns.
        SourceLB.SetSelected(cursource, True)
    End Sub

    ''' <summary>
    ''' Clicking row 3 while row 1 is current gives oldid 0 and newid 2: entry 0 takes the editor
    ''' values, and the editors then show entry 2.
    ''' </summary>
    Private Sub changeindex(ByRef oldid As Integer, ByRef newid As Integer)
        If Not oldid = newid Then
            With mysource(oldid)
                .WireNo = WireNoNUD.Value
                .PPosn = CInt(PPosNUD.Value)
                .Magn = MagNUD.Value
                .Phase = PhaseNUD.Value
            End With
            WireNoNUD.Value = mysource(newid).WireNo
            PPosNUD.Value = mysource(newid).PPosn
            MagNUD.Value = mysource(newid).Magn
            PhaseNUD.Value = mysource(newid).Phase
            cursource = newid
            updatelist()
        End If
    End Sub

    Private Sub SNoNUD_ValueChanged(sender As Object, e As EventArgs) Handles SNoNUD.ValueChanged
        changeindex(cursource, CInt(SNoNUD.Value) - 1)
    End Sub


    Private Sub WireNoNUD_Leave(sender As Object, e As EventArgs) Handles WireNoNUD.Leave
        ' Each Leave handler commits only its own field to the current source.
        mysource(cursource).WireNo = WireNoNUD.Value
        updatelist()
    End Sub

    Private Sub PPosNUD_Leave(sender As Object, e As EventArgs) Handles PPosNUD.Leave
        mysource(cursource).PPosn = CInt(PPosNUD.Value)
        updatelist()
    End Sub

    Private Sub MagNUD_Leave(sender As Object, e As EventArgs) Handles MagNUD.Leave
        mysource(cursource).Magn = MagNUD.Value
        updatelist()
    End Sub

    Private Sub PhaseNUD_Leave(sender As Object, e As EventArgs) Handles PhaseNUD.Leave
        mysource(cursource).Phase = PhaseNUD.Value
        updatelist()
    End Sub

    Private Sub DelB_Click(sender As Object, e As EventArgs) Handles DelB.Click
        Dim del_id As Integer = SourceLB.SelectedIndex
        If mynumsources > 1 Then
            mynumsources -= 1
            ' With 3 sources and row 2 deleted, del_id is 1 and the count drops to 2, so entry 2
            ' moves into slot 1; the old last slot is left in place.
            For i As Integer = del_id To mynumsources - 1
                mysource(i) = mysource(i + 1)
            Next
            ' cursource is reset first so the ValueChanged event from SNoNUD sees equal indexes
            ' and writes no editor values. Value goes to 1 before Maximum is lowered, so it never
            ' lies above the new maximum.
            cursource = 0
            SNoNUD.Value = 1
            SNoNUD.Maximum = mynumsources
            WireNoNUD.Value = mysource(0).WireNo
            PPosNUD.Value = mysource(0).PPosn
            MagNUD.Value = mysource(0).Magn
            PhaseNUD.Value = mysource(0).Phase
            updatelist()
        End If
    End Sub
End Class
