' Provides a dialog for editing an antenna's list of straight wires, where each wire has a tag, a
' segment count, two end points and a radius. On load it copies the wires from MyAntenna.Geom into
' a local array, or creates one default wire, and shows them in a tab-aligned list box next to a
' set of numeric editors for the selected wire. Editor values are written back to the array when a
' field loses focus or when the selection moves to another wire. The list is then redrawn from the
' array. OK validates the array and, only if every wire passes, copies it back into MyAntenna.Geom
' with the wire and total segment counts; Cancel leaves MyAntenna untouched.
Option Strict On
Public Class WiresFM
    ''' <summary>
    ''' Working copy of the wires; only indices 0 to mynumwires - 1 hold live entries, so the
    ''' array's length can exceed the wire count.
    ''' </summary>
    Dim mywires(1) As Wire
    Dim mynumwires As Integer = 1
    ''' <summary>
    ''' Index of the wire shown in the numeric editors; changeindex and the Leave handlers write
    ''' editor values to this entry.
    ''' </summary>
    Dim curwire As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        Dim tseg As Integer = 0
        Dim j As Integer
        ' wirecheck returns -1 when every wire passes, otherwise the index of the first wire that
        ' failed, which is then selected so the user sees it.
        i = wirecheck()
        If i < 0 Then
            DialogResult = Windows.Forms.DialogResult.OK
            MyAntenna.Geom.NoWires = mynumwires
            ' The total segment count is summed over the live wires only, e.g. wires of 9, 11 and
            ' 5 segments give NoSegments = 25.
            For j = 0 To mynumwires - 1
                tseg += mywires(j).Nsegs
            Next j
            MyAntenna.Geom.NoSegments = tseg
            ReDim MyAntenna.Geom.Wires(mynumwires)
            For j = 1 To mynumwires
                MyAntenna.Geom.Wires(j - 1) = mywires(j - 1)
            Next
            Me.Close()
        Else
            WiresLB.SelectedIndex = i
        End If
    End Sub
    ''' <summary>
    ''' Runs two passes and stops at the first failure, so at most one message box appears: a length
    ''' pass over all wires, then a ground pass that runs only if the length pass found nothing.
    ''' </summary>
    Private Function wirecheck() As Integer
        'Checks for zero length wires, and wires in or below the ground plane
        Dim i As Integer
        Dim res As Integer = -1
        For i = 0 To mynumwires - 1
            ' Only a length of exactly zero is rejected; any nonzero length passes.
            If wlength(mywires(i)) = 0 Then
                res = i
                MsgBox("Zero length wire not allowed")
                Exit For
            End If
        Next i
        ' Ground checks apply only when FreeSpaceFlag equals -1. A wire fails if either end has
        ' negative Z or if both ends sit exactly at Z = 0; a wire with one end at 0 and the other
        ' above passes.
        If res < 0 And MyAntenna.Env.FreeSpaceFlag = -1 Then
            For i = 0 To mynumwires - 1
                If mywires(i).Z1 < 0 Or mywires(i).Z2 < 0 Or (mywires(i).Z1 = 0 And mywires(i).Z2 = 0) Then
                    res = i
                    MsgBox("Cannot have wires in or below ground plane")
                    Exit For
                End If
            Next i
        End If
        wirecheck = res
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WiresFM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        WiresLB.UseTabStops = True
        WiresLB.UseCustomTabOffsets = True
        WiresLB.CustomTabOffsets.Clear()
        ' Nine tab stops for ten columns: wire number, tag, segments, X1, Y1, Z1, X2, Y2, Z2 and
        ' radius, matching the tab-joined text built in updatelist.
        WiresLB.CustomTabOffsets.AddRange(New Integer() {32, 68, 108, 168, 226, 284, 343, 400, 464})
        WiresLB.Items.Clear()
        If MyAntenna.Geom.NoWires <> 0 Then
            mynumwires = MyAntenna.Geom.NoWires
            ReDim mywires(mynumwires)
            For i = 1 To mynumwires
                mywires(i - 1) = MyAntenna.Geom.Wires(i - 1)
            Next
        Else
            mynumwires = 1
            mywires(0).Ntag = 1
            mywires(0).Nsegs = 9
            mywires(0).X1 = 0
            mywires(0).Y1 = 0
            mywires(0).Z1 = 0
            mywires(0).X2 = 0
            mywires(0).Y2 = 0
            mywires(0).Z2 = 0
            mywires(0).Rad = 0.001

        End If
        WireNoNUD.Maximum = mynumwires
        curwire = 0
        ' The item order sets the index meaning used by TransformB_Click: 0 segments, 1 X, 2 Y, 3
        ' Z, 4 radius. The defaults are target X and source Y.
        Var1Combo.Items.Clear()
        Var1Combo.Items.Add("NoSegs")
        Var1Combo.Items.Add("X")
        Var1Combo.Items.Add("Y")
        Var1Combo.Items.Add("Z")
        Var1Combo.Items.Add("Radius")
        Var1Combo.SelectedIndex = 1
        Var2Combo.Items.Clear()
        Var2Combo.Items.Add("NoSegs")
        Var2Combo.Items.Add("X")
        Var2Combo.Items.Add("Y")
        Var2Combo.Items.Add("Z")
        Var2Combo.Items.Add("Radius")
        Var2Combo.SelectedIndex = 2
        updatelist()
    End Sub
    ''' <summary>
    ''' Rebuilds every list row from mywires, loads the current wire into the editors and reselects
    ''' its row. Because curwire already matches that row, the SelectedIndexChanged handler does not
    ''' call changeindex again.
    ''' </summary>
    Private Sub updatelist()
        Dim t As String = ""
        Dim i As Integer
        WiresLB.Items.Clear()
        For i = 1 To mynumwires
            ' Coordinates and radius use four decimal places, e.g. 1.5 shows as "1.5000" and -0.25
            ' as "-0.2500".
            t = i.ToString("##") & vbTab
            t += (mywires(i - 1).Ntag.ToString("###")) & vbTab
            t += (mywires(i - 1).Nsegs.ToString("###")) & vbTab
            t += (mywires(i - 1).X1.ToString("######0.0000")) & vbTab
            t += (mywires(i - 1).Y1.ToString("######0.0000")) & vbTab
            t += (mywires(i - 1).Z1.ToString("######0.0000")) & vbTab
            t += (mywires(i - 1).X2.ToString("######0.0000")) & vbTab
            t += (mywires(i - 1).Y2.ToString("######0.0000")) & vbTab
            t += (mywires(i - 1).Z2.ToString("######0.0000")) & vbTab
            t += mywires(i - 1).Rad.ToString("######0.0000")
            WiresLB.Items.Add(t)
        Next
        TagNUD.Value = mywires(curwire).Ntag
        SegsNUD.Value = mywires(curwire).Nsegs
        X1NUD.Value = CDec(mywires(curwire).X1)
        Y1NUD.Value = CDec(mywires(curwire).Y1)
        Z1NUD.Value = CDec(mywires(curwire).Z1)
        X2NUD.Value = CDec(mywires(curwire).X2)
        Y2NUD.Value = CDec(mywires(curwire).Y2)
        Z2NUD.Value = CDec(mywires(curwire).Z2)
        RadNUD.Value = CDec(mywires(curwire).Rad)
        WiresLB.SetSelected(curwire, True)
    End Sub
    ''' <summary>
    ''' Saves the editors into the wire at oldid before loading the wire at newid, so edits not yet
    ''' committed by a Leave event are kept. The equality guard makes repeat calls with the same
    ''' index do nothing, which stops the list and the wire-number control from triggering each
    ''' other over and over.
    ''' </summary>
    Private Sub changeindex(ByRef oldid As Integer, ByRef newid As Integer)
        If oldid <> newid Then
            mywires(oldid).Ntag = CInt(TagNUD.Value)
            mywires(oldid).Nsegs = CInt(SegsNUD.Value)
            mywires(oldid).X1 = CDbl(X1NUD.Value)
            mywires(oldid).Y1 = CDbl(Y1NUD.Value)
            mywires(oldid).Z1 = CDbl(Z1NUD.Value)
            mywires(oldid).X2 = CDbl(X2NUD.Value)
            mywires(oldid).Y2 = CDbl(Y2NUD.Value)
            mywires(oldid).Z2 = CDbl(Z2NUD.Value)
            mywires(oldid).Rad = CDbl(RadNUD.Value)
            TagNUD.Value = mywires(newid).Ntag
            SegsNUD.Value = mywires(newid).Nsegs
            X1NUD.Value = CDec(mywires(newid).X1)
            Y1NUD.Value = CDec(mywires(newid).Y1)
            Z1NUD.Value = CDec(mywires(newid).Z1)
            X2NUD.Value = CDec(mywires(newid).X2)
            Y2NUD.Value = CDec(mywires(newid).Y2)
            Z2NUD.Value = CDec(mywires(newid).Z2)
            RadNUD.Value = CDec(mywires(newid).Rad)
            ' curwire must change before updatelist, because updatelist fills the editors and
            ' selects the row from curwire.
            curwire = newid
            updatelist()
        End If
    End Sub

    Private Sub InsB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsB.Click
        ' The new wire is appended at the end, not at the selection, and its tag equals the new
        ' count; e.g. with two wires the third gets tag 3, 9 segments, radius 0.001 and both ends
        ' at the origin. The current selection is left as it was.
        mynumwires += 1
        WireNoNUD.Maximum = mynumwires
        ReDim Preserve mywires(mynumwires)
        mywires(mynumwires - 1).Ntag = mynumwires
        mywires(mynumwires - 1).Nsegs = 9
        mywires(mynumwires - 1).X1 = 0
        mywires(mynumwires - 1).Y1 = 0
        mywires(mynumwires - 1).Z1 = 0
        mywires(mynumwires - 1).X2 = 0
        mywires(mynumwires - 1).Y2 = 0
        mywires(mynumwires - 1).Z2 = 0
        mywires(mynumwires - 1).Rad = 0.001
        updatelist()

    End Sub

    Private Sub WiresLB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WiresLB.SelectedIndexChanged
        Dim i As Integer = WiresLB.SelectedIndex
        Dim j As Integer = curwire
        ' Setting WireNoNUD below raises its ValueChanged, which calls changeindex with curwire
        ' already equal to i, so that second call does nothing.
        If i <> j Then
            changeindex(j, i)
            WireNoNUD.Value = 1 + i
        End If
    End Sub

    Private Sub WireNoNUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WireNoNUD.ValueChanged
        changeindex(curwire, CInt(WireNoNUD.Value) - 1)
    End Sub

    Private Sub DelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelB.Click
        Dim i As Integer
        Dim j As Integer = WiresLB.SelectedIndex
        ' The last remaining wire cannot be deleted.
        If mynumwires > 1 Then
            mynumwires -= 1
            ' Later entries shift down one place over the deleted slot. The array is not shrunk;
            ' the reduced mynumwires alone marks where the live entries end.
            For i = j To mynumwires - 1
                mywires(i) = mywires(i + 1)
            Next
            ' curwire is reset to 0 before WireNoNUD changes, so the ValueChanged handler calls
            ' changeindex with equal indices. This keeps it from writing the old editor values
            ' over the shifted entries.
            curwire = 0
            WireNoNUD.Value = 1
            WireNoNUD.Maximum = mynumwires
            TagNUD.Value = mywires(0).Ntag
            SegsNUD.Value = mywires(0).Nsegs
            X1NUD.Value = CDec(mywires(0).X1)
            Y1NUD.Value = CDec(mywires(0).Y1)
            Z1NUD.Value = CDec(mywires(0).Z1)
            X2NUD.Value = CDec(mywires(0).X2)
            Y2NUD.Value = CDec(mywires(0).Y2)
            Z2NUD.Value = CDec(mywires(0).Z2)
            RadNUD.Value = CDec(mywires(0).Rad)
            updatelist()
        End If
    End Sub

    ''' <summary>
    ''' Each Leave handler commits one editor field to the current wire when focus leaves that
    ''' control, then redraws the list so the row shows the new value.
    ''' </summary>
    Private Sub TagNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagNUD.Leave
        mywires(curwire).Ntag = CInt(TagNUD.Value)
        updatelist()
    End Sub

    Private Sub SegsNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SegsNUD.Leave
        mywires(curwire).Nsegs = CInt(SegsNUD.Value)
        updatelist()
    End Sub

    ''' <summary>
    ''' Same pattern for the first end's X coordinate.
    ''' </summary>
    Private Sub X1NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X1NUD.Leave
        mywires(curwire).X1 = CDbl(X1NUD.Value)
        updatelist()
    End Sub

    Private Sub X2NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X2NUD.Leave
        mywires(curwire).X2 = CDbl(X2NUD.Value)
        updatelist()
    End Sub

    Private Sub Y1NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Y1NUD.Leave
        mywires(curwire).Y1 = CDbl(Y1NUD.Value)
        updatelist()
    End Sub

    Private Sub Y2NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Y2NUD.Leave
        mywires(curwire).Y2 = CDbl(Y2NUD.Value)
        updatelist()
    End Sub

    Private Sub Z1NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z1NUD.Leave
        mywires(curwire).Z1 = CDbl(Z1NUD.Value)
        updatelist()
    End Sub

    ''' <summary>
    ''' Same pattern for the second end's Z coordinate.
    ''' </summary>
    Private Sub Z2NUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z2NUD.Leave
        mywires(curwire).Z2 = CDbl(Z2NUD.Value)
        updatelist()
    End Sub

    ''' <summary>
    ''' Same pattern for the radius; no range limit is applied here, unlike in TransformB_Click.
    ''' </summary>
    Private Sub RadNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadNUD.Leave
        mywires(curwire).Rad = CDbl(RadNUD.Value)
        updatelist()
    End Sub

    ''' <summary>
    ''' Applies target = Const1 * source + Const2 to every wire, with the target picked by Var1Combo
    ''' and the source by Var2Combo. When both are coordinates, each end uses its own end's source,
    ''' e.g. target X from source X with Const1 = 2 and Const2 = 1 turns X1 = 3 into 7.
    ''' </summary>
    Private Sub TransformB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransformB.Click
        Dim i As Integer
        For i = 0 To mynumwires - 1
            Select Case Var1Combo.SelectedIndex
                Case 0
                    ' A coordinate source gives the segment count from the first end only. CInt
                    ' rounds to the nearest integer, e.g. Const1 = 2 and Const2 = 1 turn 9
                    ' segments into 19.
                    Select Case Var2Combo.SelectedIndex
                        Case 0
                            mywires(i).Nsegs = CInt(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                        Case 1
                            mywires(i).Nsegs = CInt(Const1Nud.Value * mywires(i).X1 + Const2NUD.Value)
                        Case 2
                            mywires(i).Nsegs = CInt(Const1Nud.Value * mywires(i).Y1 + Const2NUD.Value)
                        Case 3
                            mywires(i).Nsegs = CInt(Const1Nud.Value * mywires(i).Z1 + Const2NUD.Value)
                        Case 4
                            mywires(i).Nsegs = CInt(Const1Nud.Value * mywires(i).Rad + Const2NUD.Value)
                    End Select
                    ' The segment count is clamped to 1..99, e.g. a result of 181 becomes 99 and
                    ' -3 becomes 1.
                    If mywires(i).Nsegs < 1 Then mywires(i).Nsegs = 1
                    If mywires(i).Nsegs > 99 Then mywires(i).Nsegs = 99
                Case 1
                    Select Case Var2Combo.SelectedIndex
                        Case 0
                            ' When the source is the segment count, both ends get the same value,
                            ' e.g. Const1 = 0.1 and Const2 = 0 with 9 segments set X1 = X2 = 0.9.
                            mywires(i).X1 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                            mywires(i).X2 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                        Case 1
                            mywires(i).X1 = Const1Nud.Value * mywires(i).X1 + Const2NUD.Value
                            mywires(i).X2 = Const1Nud.Value * mywires(i).X2 + Const2NUD.Value
                        Case 2
                            mywires(i).X1 = Const1Nud.Value * mywires(i).Y1 + Const2NUD.Value
                            mywires(i).X2 = Const1Nud.Value * mywires(i).Y2 + Const2NUD.Value
                        Case 3
                            mywires(i).X1 = Const1Nud.Value * mywires(i).Z1 + Const2NUD.Value
                            mywires(i).X2 = Const1Nud.Value * mywires(i).Z2 + Const2NUD.Value
                        Case 4
                            ' The radius is a single value, so both ends get the same coordinate.
                            mywires(i).X1 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                            mywires(i).X2 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                    End Select
                Case 2
                    Select Case Var2Combo.SelectedIndex
                        Case 0
                            mywires(i).Y1 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                            mywires(i).Y2 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                        Case 1
                            mywires(i).Y1 = Const1Nud.Value * mywires(i).X1 + Const2NUD.Value
                            mywires(i).Y2 = Const1Nud.Value * mywires(i).X2 + Const2NUD.Value
                        Case 2
                            mywires(i).Y1 = Const1Nud.Value * mywires(i).Y1 + Const2NUD.Value
                            mywires(i).Y2 = Const1Nud.Value * mywires(i).Y2 + Const2NUD.Value
                        Case 3
                            mywires(i).Y1 = Const1Nud.Value * mywires(i).Z1 + Const2NUD.Value
                            mywires(i).Y2 = Const1Nud.Value * mywires(i).Z2 + Const2NUD.Value
                        Case 4
                            mywires(i).Y1 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                            mywires(i).Y2 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                    End Select
                Case 3
                    Select Case Var2Combo.SelectedIndex
                        Case 0
                            mywires(i).Z1 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                            mywires(i).Z2 = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                        Case 1
                            mywires(i).Z1 = Const1Nud.Value * mywires(i).X1 + Const2NUD.Value
                            mywires(i).Z2 = Const1Nud.Value * mywires(i).X2 + Const2NUD.Value
                        Case 2
                            mywires(i).Z1 = Const1Nud.Value * mywires(i).Y1 + Const2NUD.Value
                            mywires(i).Z2 = Const1Nud.Value * mywires(i).Y2 + Const2NUD.Value
                        Case 3
                            mywires(i).Z1 = Const1Nud.Value * mywires(i).Z1 + Const2NUD.Value
                            mywires(i).Z2 = Const1Nud.Value * mywires(i).Z2 + Const2NUD.Value
                        Case 4
                            mywires(i).Z1 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                            mywires(i).Z2 = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                    End Select
                Case 4
                    Select Case Var2Combo.SelectedIndex
                        Case 0
                            ' The segment count is a single value for the whole wire, so the
                            ' radius is derived from it directly.
                            mywires(i).Rad = CDbl(Const1Nud.Value * mywires(i).Nsegs + Const2NUD.Value)
                        Case 1
                            ' A coordinate source uses only the first end's value.
                            mywires(i).Rad = Const1Nud.Value * mywires(i).X1 + Const2NUD.Value
                        Case 2
                            mywires(i).Rad = Const1Nud.Value * mywires(i).Y1 + Const2NUD.Value
                        Case 3
                            mywires(i).Rad = Const1Nud.Value * mywires(i).Z1 + Const2NUD.Value
                        Case 4
                            mywires(i).Rad = Const1Nud.Value * mywires(i).Rad + Const2NUD.Value
                    End Select
                    ' The radius is clamped to 0.0001..1, e.g. Const1 = 0.5 and Const2 = 0 turn
                    ' 0.0001 into 0.00005, which is raised back to 0.0001.
                    If mywires(i).Rad < 0.0001 Then mywires(i).Rad = 0.0001
                    If mywires(i).Rad > 1 Then mywires(i).Rad = 1
            End Select
        Next i
        updatelist()
    End Sub

    ''' <summary>
    ''' Replaces the FindNUD value with the MakeNUD value in every coordinate and radius of every
    ''' wire. It leaves the tag and segment count alone. The comparison needs exact equality, so
    ''' only values equal to FindNUD's value are changed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim x As Double = CDbl(FindNUD.Value)
        Dim y As Double = CDbl(MakeNUD.Value)
        Dim i As Integer
        For i = 0 To mynumwires - 1
            If mywires(i).X1 = x Then mywires(i).X1 = y
            If mywires(i).Y1 = x Then mywires(i).Y1 = y
            If mywires(i).Z1 = x Then mywires(i).Z1 = y
            If mywires(i).X2 = x Then mywires(i).X2 = y
            If mywires(i).Y2 = x Then mywires(i).Y2 = y
            If mywires(i).Z2 = x Then mywires(i).Z2 = y
            If mywires(i).Rad = x Then mywires(i).Rad = y
        Next i
        ' Redraws the list so the replacements show.
        updatelist()
    End Sub
End Class
