''' <summary>
''' Dialog that edits a working copy of the environment's ZALLERA.Media records and writes it back
''' to MyAntenna.Env only when OK is pressed. Load copies the saved records, or makes one default
''' record, into mymedia; mynummedia holds the count and curmedia the zero-based row being edited.
''' Selecting a row in the list box or the spinner goes through changeindex, which saves the edit
''' spinners into the old row and loads the new one. Leaving an edit spinner commits that single
''' field. Every change ends in updatelist, which reapplies the boundary rules and redraws the list.
''' </summary>
Public Class MediaFM
    Private mymedia(1) As ZALLERA.Media
    Private curmedia As Integer = 0
    Private mynummedia As Integer = 1
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        'Press 1: Get information from GUI and place in rung
        MyAntenna.Env.NumMedia = mynummedia
        ' ReDim gives mynummedia + 1 slots, one more than the loop fills, matching how mymedia
        ' itself is sized.
        ReDim MyAntenna.Env.EMedia(mynummedia)
        For index As Integer = 1 To mynummedia
            MyAntenna.Env.EMedia(index - 1) = mymedia(index - 1)
        Next index
        ' Linear boundary is stored as 1 and circular as 2; Load reads them back the same way.
        If LinearBoundaryRB.Checked = True Then
            MyAntenna.Env.BoundaryType = 1
        Else
            MyAntenna.Env.BoundaryType = 2
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Media_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MediaLB.UseTabStops = True
        MediaLB.UseCustomTabOffsets = True
        MediaLB.CustomTabOffsets.Clear()
        ' Tab stops line up the seven tab-separated columns that updatelist builds for each row.
        MediaLB.CustomTabOffsets.AddRange((New Integer() {36, 76, 130, 168, 220, 240}))
        MediaLB.Items.Clear()
        ' A count of zero means nothing has been saved yet, so the else branch fills slot 0 of the
        ' initial two-slot array with default values.
        If MyAntenna.Env.NumMedia <> 0 Then
            If MyAntenna.Env.BoundaryType = 1 Then LinearBoundaryRB.Checked = True Else CircularBoundaryRB.Checked = True

            'Update number of media
            mynummedia = MyAntenna.Env.NumMedia
            ' Sized one past the count, so the copy loop leaves the last slot empty.
            ReDim mymedia(mynummedia)
            For index As Integer = 1 To mynummedia
                mymedia(index - 1) = MyAntenna.Env.EMedia(index - 1)
            Next index
        Else
            ' First time in the place a default media
            mynummedia = 1
            mymedia(0).RDC = 13
            mymedia(0).Cond = 0.005
            mymedia(0).XorR = 10000000
            mymedia(0).Height = 0.0#
            mymedia(0).NumRad = 0
            mymedia(0).RadRad = 0.0#
            LinearBoundaryRB.Checked = True

        End If

        'update the number of media
        NumMediaNUD.Maximum = mynummedia
        ' Editing always starts on the first medium, which is the only one that can carry radial
        ' values.
        curmedia = 0
        updatelist()

    End Sub
    Private Sub updatelist()
        ' Runs first so that a linear boundary has already cleared medium 0's NumRad and RadRad
        ' before the list is drawn.
        updateboundary()
        Dim temp As String = ""
        MediaLB.Items.Clear()
        For index As Integer = 1 To mynummedia
            temp = index.ToString("##") + Chr(9)
            temp = temp + mymedia(index - 1).RDC.ToString("####0.00") + Chr(9)
            temp = temp + mymedia(index - 1).Cond.ToString("######0.0000") + Chr(9)
            ' The format sections show positive counts as digits and both zero and negatives as
            ' "--", so 0 shows as "--" and 3 as "3"; RadRad below works the same way, with 0.25
            ' shown as "0.2500".
            temp = temp + mymedia(index - 1).NumRad.ToString("##;--;--") + Chr(9)
            temp = temp + mymedia(index - 1).RadRad.ToString("#0.0000;--;--") + Chr(9)
            temp = temp + mymedia(index - 1).XorR.ToString("######0.0000") + Chr(9)
            temp = temp + mymedia(index - 1).Height.ToString("######0.0000") + Chr(9)
            MediaLB.Items.Add(temp)
        Next index

        ' Update the data stoed in the form fields
        If mymedia(curmedia).RDC <> 0.0 Then RDCNUD.Value = mymedia(curmedia).RDC
        ' A zero RDC is not copied, so the spinner keeps whatever value it already held.
        CondNUD.Value = mymedia(curmedia).Cond
        NumRadNUD.Value = mymedia(curmedia).NumRad
        RadRadNUD.Value = mymedia(curmedia).RadRad
        XorRNUD.Value = mymedia(curmedia).XorR
        HeightNUD.Value = mymedia(curmedia).Height

        ' Remember to update the selected item in the list box
        MediaLB.SetSelected(curmedia, True)

    End Sub
    Public Sub updateboundary()

        ' Adjust the state of control based based on current selection
        If curmedia = 0 And CircularBoundaryRB.Checked = True Then
            NumRadNUD.Enabled = True
            RadRadNUD.Enabled = True
        Else
            NumRadNUD.Enabled = False
            RadRadNUD.Enabled = False
            NumRadNUD.Value = 0
            RadRadNUD.Value = 0
        End If

        If CircularBoundaryRB.Checked = True Then
            XorRLab.Text = "R co-ord of next int.(M)"
        Else
            XorRLab.Text = "X co-ord of next int.(M)"

        End If
        If LinearBoundaryRB.Checked = True Then

            ' If boundary is flat, then clear NumRad and RadRad
            mymedia(0).NumRad = 0
            mymedia(0).RadRad = 0
        End If


    End Sub

    ''' <summary>
    ''' Does nothing when both indexes match. This guard lets the list box and the index spinner
    ''' update each other without looping.
    ''' </summary>
    Private Sub changeindex(ByRef oldid As Integer, ByRef newid As Integer)
        ' Saves the current contents of the edit fields in OLDID and fills the edit fields
        ' with the contents of item NEWID
        If oldid <> newid Then
            ' Press 2: Put Box contents into mymedia array
            mymedia(oldid).RDC = RDCNUD.Value
            mymedia(oldid).Cond = CondNUD.Value

            ' as these controls can be disabled need to save control contents before
            ' after
            If oldid = 0 Then
                mymedia(oldid).NumRad = NumRadNUD.Value
                mymedia(oldid).RadRad = RadRadNUD.Value
            Else
                mymedia(oldid).NumRad = 0
                mymedia(oldid).RadRad = 0.0#
            End If

            mymedia(oldid).XorR = XorRNUD.Value
            mymedia(oldid).Height = HeightNUD.Value

            ' Press 3: Put mymedia information back into Box
            RDCNUD.Value = mymedia(newid).RDC
            CondNUD.Value = mymedia(newid).Cond

            ' Need to check enabled status of controls first
            If newid = 0 Then
                NumRadNUD.Value = mymedia(newid).NumRad
                RadRadNUD.Value = mymedia(newid).RadRad
            Else
                NumRadNUD.Value = 0
                RadRadNUD.Value = 0.0#
            End If
            XorRNUD.Value = mymedia(newid).XorR
            HeightNUD.Value = mymedia(newid).Height

            ' Press 4: Change Pointer to new media
            curmedia = newid

            ' Press 5: Update GUI
            updatelist()

        End If


    End Sub
    Private Sub InsB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsB.Click
        ' Insert a media in the list
        ' Increase the number of media
        mynummedia = mynummedia + 1


        NumMediaNUD.Maximum = mynummedia

        ' Preserve keeps the existing rows. For example, a count going from 2 to 3 resizes the
        ' array to indices 0 to 3, and the defaults go in index 2. The new row is appended at the
        ' end and curmedia does not change.
        ReDim Preserve mymedia(mynummedia)
        mymedia(mynummedia - 1).RDC = 13
        mymedia(mynummedia - 1).Cond = 0.005
        mymedia(mynummedia - 1).XorR = 10000000
        mymedia(mynummedia - 1).Height = 0.0#
        mymedia(mynummedia - 1).NumRad = 0
        mymedia(mynummedia - 1).RadRad = 0.0#

        updatelist()

    End Sub
    ''' <summary>
    ''' For example, clicking the third row with row 0 current calls changeindex(0, 2). The spinner
    ''' is then set to 3, whose ValueChanged calls changeindex(2, 2), which is a no-op.
    ''' </summary>
    Private Sub MediaLB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediaLB.SelectedIndexChanged

        Dim selmedia As Integer = MediaLB.SelectedIndex
        Dim oldmedia As Integer = curmedia
        If selmedia <> oldmedia Then
            changeindex(oldmedia, selmedia)

            'this step changes the spinner control
            NumMediaNUD.Value = 1 + selmedia

        End If
    End Sub


    Private Sub NumMediaNUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumMediaNUD.ValueChanged
        ' The spinner is one-based and the rows are zero-based, so a spinner value of 3 selects
        ' mymedia(2).
        changeindex(curmedia, CInt(NumMediaNUD.Value) - 1)

    End Sub

    Private Sub RDCNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDCNUD.Leave
        ' Commits just this field to the current row when focus leaves the spinner. The other
        ' Leave handlers below do the same for their own fields.
        mymedia(curmedia).RDC = RDCNUD.Value
        updatelist()

    End Sub
    Private Sub CondNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CondNUD.Leave
        mymedia(curmedia).Cond = CondNUD.Value
        updatelist()

    End Sub
    Private Sub NumRadNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumRadNUD.Leave

        mymedia(curmedia).NumRad = NumRadNUD.Value
        updatelist()
    End Sub
    Private Sub RadRadNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadRadNUD.Leave

        mymedia(curmedia).RadRad = RadRadNUD.Value
        updatelist()

    End Sub

    Private Sub XorRNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XorRNUD.Leave
        mymedia(curmedia).XorR = XorRNUD.Value
        updatelist()
    End Sub

    Private Sub HeightNUD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeightNUD.Leave
        mymedia(curmedia).Height = HeightNUD.Value
        updatelist()

    End Sub

    Private Sub LinearBoundaryRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinearBoundaryRB.CheckedChanged
        ' Switching the boundary fires CheckedChanged on both radio buttons, so the list is
        ' redrawn twice.
        updatelist()

    End Sub

    Private Sub DelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelB.Click
        Dim selmedia As Integer = MediaLB.SelectedIndex

        If mynummedia <= 1 Then Exit Sub
        mynummedia = mynummedia - 1
        ' Shifts every later row down one to close the gap; the array is not shrunk. For example,
        ' deleting row 0 of 3 copies row 1 into 0 and row 2 into 1.
        For index As Integer = selmedia To mynummedia - 1
            mymedia(index) = mymedia(index + 1)

        Next index

        ' Set before the spinner changes, so its ValueChanged calls changeindex(0, 0) and does not
        ' save the edit fields into the shifted rows.
        curmedia = 0
        ' Need to reset the form fields
        NumMediaNUD.Value = 1
        NumMediaNUD.Maximum = mynummedia
        RDCNUD.Value = mymedia(0).RDC
        CondNUD.Value = mymedia(0).Cond
        NumRadNUD.Value = mymedia(0).NumRad
        RadRadNUD.Value = mymedia(0).RadRad
        XorRNUD.Value = mymedia(0).XorR
        HeightNUD.Value = mymedia(0).Height
        ' Calls updateboundary again, which clears the radial fields that were just loaded unless
        ' the boundary is circular.
        updatelist()

    End Sub

    Private Sub CircularBoundaryRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularBoundaryRB.CheckedChanged
        updatelist()
    End Sub
End Class
