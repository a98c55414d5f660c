Public Class loadsFM
    Dim myloads() As Load
    Dim mynumloads As Integer = 0
    Dim curload As Integer = 0
    Dim curorder As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim lc As Integer
        Dim lor As Integer
        Dim co As Integer
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        'Copy temporary load info into real global variable
        MyAntenna.NumLoads = mynumloads
        ' MyAntenna.Loads gets mynumloads+1 slots and only the first mynumloads are filled, so
        ' NumLoads is the count to go by.
        ReDim MyAntenna.Loads(mynumloads)
        For lc = 1 To mynumloads
            MyAntenna.Loads(lc - 1) = myloads(lc - 1)
            ' Only S-domain loads (Ltype -2) carry coefficients, and each gets an array of
            ' SOrder+1 entries filled from the edited load.
            If myloads(lc - 1).Ltype = -2 Then
                lor = myloads(lc - 1).SOrder
                ReDim MyAntenna.Loads(lc - 1).SCoeffs(lor)
                For co = 0 To lor
                    MyAntenna.Loads(lc - 1).SCoeffs(co) = myloads(lc - 1).SCoeffs(co)
                Next co
            End If
        Next lc
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The boxes are saved into the coefficient slot of the order that was on view before curorder
    ''' moves, so this save must stay ahead of the curorder update below.
    ''' </summary>
    Private Sub SOHSB_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles SOHSB.Scroll
        If SDomOrderNUD.Value > myloads(curload).SOrder Then         'See if the required order is higher than that allocated to the load- if so enlarge the allocation for the current loads s domain data
            ReDim Preserve myloads(curload).SCoeffs(SDomOrderNUD.Value)
        End If
        If curorder <= myloads(curload).SOrder Then               'If we are going to a current value for the SO just viewed (i.e. not a non-existant value)- some staring value will be placed in the nums and dens for this order now
            myloads(curload).SOrder = SDomOrderNUD.Value
            myloads(curload).SCoeffs(curorder).Numerator = NumNUD.Value
            myloads(curload).SCoeffs(curorder).Denominator = DenNUD.Value
        End If
        curorder = SOHSB.Value                                                                'The scroll bar value indicates the current order requested and to be viewed- however this is different from the load order set in the SDomOrderNUD spinbox
        ' SOHSB.LargeChange is 1, so the bar can reach its Maximum: a Maximum of 3 lets orders 0
        ' to 3 be viewed.
        SOHSB.Maximum = maxsorder(myloads)
        Scoefflab.Text = String.Format("S^{0:#0}", curorder)
        Call updatelist()                                                                       'This reflects changes in the nums and dens of higher order values that appear in the low for that load
    End Sub

    Private Sub loadsFM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lc As Integer
        Dim l As Integer
        Dim i As Integer
        'Set up load list box
        LoadLB.UseTabStops = True
        LoadLB.UseCustomTabOffsets = True
        LoadLB.CustomTabOffsets.Clear()
        ' Ten tab stops, one per column of the tab-separated rows built in updatelist.
        LoadLB.CustomTabOffsets.AddRange(New Integer() {32, 68, 108, 169, 227, 280, 330, 379, 408, 476})

        LoadLB.Items.Clear()
        'Check to see if there are already loads for the currently bound antenna- if so copy them to the temporary array for editing
        If MyAntenna.NumLoads <> 0 Then
            mynumloads = MyAntenna.NumLoads
            ' An upper bound of mynumloads gives mynumloads+1 slots, and the loops here use only 0
            ' to mynumloads-1. For example, 3 loads give slots 0 to 3 with slot 3 unused.
            ReDim myloads(mynumloads)
            SOHSB.Maximum = 1
            For lc = 1 To mynumloads
                myloads(lc - 1) = MyAntenna.Loads(lc - 1)
                If (myloads(lc - 1).Ltype = -2) Then                                                          ' This is a slight kludge to grow the array bounds in case of an s domain load
                    i = MyAntenna.Loads(lc - 1).SOrder                                                      'This is 'i+1' zeros [ie number of coeffs for each s domain load]
                    ' SOrder is the highest power of s, so order 2 needs SCoeffs(0) to SCoeffs(2),
                    ' which is three entries.
                    ReDim myloads(lc - 1).SCoeffs(i)
                    For l = 0 To i
                        myloads(lc - 1).SCoeffs(l) = MyAntenna.Loads(lc - 1).SCoeffs(l)
                    Next l
                End If
            Next lc
        Else
            'If there are no loads create a default one with load type as series RLC
            mynumloads = 1
            ReDim myloads(mynumloads)
            myloads(0).Ltype = 0
            myloads(0).SOrder = 0
            myloads(0).WireNo = 1
            myloads(0).PPosn = 50
            myloads(0).Resistance = 1
            myloads(0).Reactance = 0
            myloads(0).Inductance = 0
            myloads(0).Capacitance = 0
            ' Two coefficient slots give room for order 0 and for a first raise to order 1.
            ReDim myloads(0).SCoeffs(1)
        End If
        'Set up spin boxes
        If MyAntenna.Geom.NoWires = 0 Then
            ' With no wires defined the wire box still allows wire 1, so setting WireNoNUD.Value
            ' to the default load's WireNo does not go past the Maximum.
            WireNoNUD.Maximum = 1
        Else
            WireNoNUD.Maximum = MyAntenna.Geom.NoWires
        End If
        SOHSB.Maximum = maxsorder(myloads)
        LoadNoNUD.Maximum = mynumloads
        SOHSB.Value = 0
        curorder = 0
        curload = 0
        'Set up load type combo box
        LoadTypeCB.Items.AddRange(New Object() {"Series RLC", "Parallel RLC", "Series RLC/M", "Parallel RLC/M", "Impedance", "Wire Cond.", "S-Domain"})
        Call updatelist()
    End Sub

    Private Sub updatelist()
        Dim lc As Integer
        Dim t As String
        t = ""
        If mynumloads > 0 Then                                                          'Are there any loads?
            LoadLB.Items.Clear()                                                        'Delete previous list
            For lc = 1 To mynumloads
                'Format Load definition as a tabbed string and add to list box
                t = lc.ToString("##") & vbTab
                ' WireNo 0 is shown as All Wires, and WireNoNUD keeps its default minimum of 0 so
                ' it can be picked.
                If myloads(lc - 1).WireNo = 0 Then
                    t = t & "All Wires" & vbTab
                Else
                    t = t & myloads(lc - 1).WireNo.ToString("##0") & vbTab
                End If
                Select Case myloads(lc - 1).Ltype
                    Case 0
                        t = t & myloads(lc - 1).PPosn.ToString("##0.0") & vbTab
                        t = t & "Ser.RLC" & vbTab
                        t = t & myloads(lc - 1).Resistance.ToString("#####0.000") & vbTab
                        t = t & "NA" & vbTab
                        ' Inductance is held in henries and capacitance in farads, but the list
                        ' shows uH and pF. For example, 2.2E-6 H reads 2.200 and 4.7E-11 F reads
                        ' 47.000.
                        t = t & (myloads(lc - 1).Inductance * 1000000).ToString("#####0.000") & vbTab
                        t = t & (myloads(lc - 1).Capacitance * (1000000000000)).ToString("#####0.000") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    Case 1
                        t = t & myloads(lc - 1).PPosn.ToString("##0.0") & vbTab
                        t = t & "Para.RLC" & vbTab
                        t = t & myloads(lc - 1).Resistance.ToString("#####0.000") & vbTab
                        t = t & "NA" & vbTab
                        t = t & (myloads(lc - 1).Inductance * 1000000).ToString("#####0.000") & vbTab
                        t = t & (myloads(lc - 1).Capacitance * (1000000000000)).ToString("#####0.000") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    ' Types 2, 3 and 5 show " Wire" where the other types show the position
                    ' percentage.
                    Case 2
                        t = t & " Wire" & vbTab
                        t = t & "Ser.RLC/M" & vbTab
                        ' The /M in the format string is literal text after the number, e.g.
                        ' 12.500/M.
                        t = t & myloads(lc - 1).Resistance.ToString("#####0.000/M") & vbTab
                        t = t & "NA" & vbTab
                        t = t & (myloads(lc - 1).Inductance * 1000000).ToString("#####0.000/M") & vbTab
                        t = t & (myloads(lc - 1).Capacitance * (1000000000000)).ToString("#####0.000/M") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    Case 3
                        t = t & " Wire" & vbTab
                        t = t & "Para.RLC/M" & vbTab
                        t = t & myloads(lc - 1).Resistance.ToString("#####0.000/M") & vbTab
                        t = t & "NA" & vbTab
                        t = t & (myloads(lc - 1).Inductance * 1000000).ToString("#####0.000/M") & vbTab
                        t = t & (myloads(lc - 1).Capacitance * (1000000000000)).ToString("#####0.000/M") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    Case 4
                        t = t & myloads(lc - 1).PPosn.ToString("##0.0") & vbTab
                        t = t & "Impedance" & vbTab
                        t = t & myloads(lc - 1).Resistance.ToString("#####0.000") & vbTab
                        t = t & myloads(lc - 1).Reactance.ToString("#####0.000") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    Case 5
                        t = t & " Wire" & vbTab
                        t = t & "WireCond." & vbTab
                        ' Wire conductivity is stored as the box value times one million, so
                        ' dividing here shows it as entered: 58,000,000 reads 58.000M/M.
                        t = t & (myloads(lc - 1).Resistance / 1000000).ToString("#####0.000M/M") & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab & "NA"
                    Case -2
                        t = t & myloads(lc - 1).PPosn.ToString("##0.0") & vbTab
                        t = t & "S Domain" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & "NA" & vbTab
                        t = t & myloads(lc - 1).SOrder.ToString("##0") & vbTab
                        ' Each S-domain row shows the coefficient pair at curorder, the order
                        ' picked on the scroll bar. A load whose SOrder is below that shows
                        ' dashes.
                        If curorder > myloads(lc - 1).SOrder Then
                            t = t & "-" & vbTab & "-"
                        Else
                            t = t & myloads(lc - 1).SCoeffs(curorder).Numerator.ToString("G6") & vbTab & myloads(lc - 1).SCoeffs(curorder).Denominator.ToString("G6")
                        End If

                End Select
                LoadLB.Items.Add(t)
            Next
            LoadNoNUD.Maximum = mynumloads
            SOHSB.Maximum = maxsorder(myloads)
            ' SOHSB.Value must lie within the Maximum just set, or the scroll bar throws.
            SOHSB.Value = curorder
            Scoefflab.Text = String.Format("S^{0:#0}", curorder)
            ' SetSelected raises LoadLB_SelectedIndexChanged, which does nothing while the index
            ' equals curload. It also needs curload to be within 0 to mynumloads-1.
            LoadLB.SetSelected(curload, True)
            Call LoadToBoxes(curload + 1)
        End If
    End Sub


    ''' <summary>
    ''' Copies one load into the edit boxes, where Lnum is the 1-based load number. Setting
    ''' LoadNoNUD, SDomOrderNUD and LoadTypeCB here raises their change handlers, and those work on
    ''' myloads(curload) rather than on Lnum-1. NumericUpDown raises nothing when the new value
    ''' equals the old one.
    ''' </summary>
    Private Sub LoadToBoxes(ByVal Lnum As Integer)
        Dim gnlnum As Integer                                                                       'There is a problem here- the spin boxes reference  the load NUMBER and the actual array uses the load number numbered from zero. Opening a LoadsFm again after deleting a load will reihitialise the array to consist of mynumloads and each time the spinbox plus one (for the reference box) leads to an addressing conflict. This is to deal with that 
        gnlnum = Lnum - 1
        CommentTB.Text = myloads(gnlnum).Comment
        LoadNoNUD.Value = Lnum
        WireNoNUD.Value = myloads(gnlnum).WireNo
        ' PPosn must fit PPosNUD's default range of 0 to 100, and WireNo must not exceed
        ' WireNoNUD.Maximum, or these assignments throw.
        PPosNUD.Value = myloads(gnlnum).PPosn
        Select Case myloads(gnlnum).Ltype
            Case -2
                LoadTypeCB.SelectedIndex = 6
            Case 0
                LoadTypeCB.SelectedIndex = 0
            Case 1
                LoadTypeCB.SelectedIndex = 1
            Case 2
                LoadTypeCB.SelectedIndex = 2
            Case 3
                LoadTypeCB.SelectedIndex = 3
            Case 4
                LoadTypeCB.SelectedIndex = 4
            Case 5
                LoadTypeCB.SelectedIndex = 5
            Case Else
                LoadTypeCB.SelectedIndex = 0
        End Select
        If myloads(gnlnum).Ltype = 5 Then
            ' This reverses the conversion in BoxesToLoad, so for wire conductivity the box shows
            ' the stored value divided by one million.
            ResNUD.Value = myloads(gnlnum).Resistance / 1000000
        Else
            ResNUD.Value = myloads(gnlnum).Resistance     ' Dividing by 1 million reflects the actual value internal to NEC and NMM- which is
        End If
        ReaNUD.Value = myloads(gnlnum).Reactance
        IndNUD.Value = myloads(gnlnum).Inductance * (1000000)       'The true value is given for a load in the Henry and farad in the real world we tend to talk in uF and pF so the value is multiplied to compensate
        CapNUD.Value = myloads(gnlnum).Capacitance * (1000000000000)
        SDomOrderNUD.Value = myloads(gnlnum).SOrder
        ' Coefficients are read only for S-domain loads whose SOrder reaches curorder; otherwise
        ' both boxes show 0.
        If curorder <= myloads(gnlnum).SOrder And myloads(gnlnum).Ltype = -2 Then
            NumNUD.Value = myloads(gnlnum).SCoeffs(curorder).Numerator
            DenNUD.Value = myloads(gnlnum).SCoeffs(curorder).Denominator
        Else
            NumNUD.Value = 0
            DenNUD.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes the edit boxes back into load Lnum, the 1-based number. curorder picks which
    ''' coefficient slot receives NumNUD and DenNUD.
    ''' </summary>
    Private Sub BoxesToLoad(ByVal Lnum As Integer)
        Dim gnlnum As Integer
        gnlnum = Lnum - 1
        myloads(gnlnum).WireNo = WireNoNUD.Value
        myloads(gnlnum).Comment = CommentTB.Text
        myloads(gnlnum).PPosn = PPosNUD.Value
        Select Case LoadTypeCB.SelectedIndex
            Case 0
                myloads(gnlnum).Ltype = 0                                   'Ser.RLC
            Case 1
                myloads(gnlnum).Ltype = 1                                   'Para.RLC
            Case 2
                myloads(gnlnum).Ltype = 2                                  'Ser.RLC/M
            Case 3
                myloads(gnlnum).Ltype = 3                                  'Para.RLC/M
            Case 4
                myloads(gnlnum).Ltype = 4                                             'Impedance
            Case 5
                myloads(gnlnum).Ltype = 5                                              'Wire conductivity
            Case 6
                myloads(gnlnum).Ltype = -2                                            'Sdomain
            Case Else
                myloads(gnlnum).Ltype = 0
        End Select
        If myloads(gnlnum).Ltype = 5 Then
            ' A box value of 58 stores 58,000,000 for wire conductivity, while every other type
            ' stores the box value as it is.
            myloads(gnlnum).Resistance = ResNUD.Value * 1000000
        Else
            myloads(gnlnum).Resistance = ResNUD.Value
        End If
        myloads(gnlnum).Reactance = ReaNUD.Value
        ' The boxes are in uH and pF, and dividing returns henries and farads, e.g. 2.2 uH gives
        ' 2.2E-6.
        myloads(gnlnum).Inductance = IndNUD.Value / (1000000.0)
        myloads(gnlnum).Capacitance = CapNUD.Value / (1000000000000.0)
        myloads(gnlnum).SOrder = SDomOrderNUD.Value
        If curorder <= myloads(gnlnum).SOrder Then
            myloads(gnlnum).SCoeffs(curorder).Numerator = NumNUD.Value
            myloads(gnlnum).SCoeffs(curorder).Denominator = DenNUD.Value
        End If
    End Sub

    Private Sub changeindex(ByRef oldid As Integer, ByRef newid As Integer)             'This is for the current load and order values- not the spin box values or the scrollbar!
        If (oldid <> newid) And mynumloads > 0 Then                                     'This deals with reasons other than scrolling etc for list box to change its value
            Call LoadToBoxes(newid + 1)                                                 'These are always lnum values and are indexed from 0 to mynumloads -1- whereas the spin box value, from the real world  (see box tip), are from 1 to mynumloads for it's index
            curload = newid
            ' Orders differ between loads, so viewing restarts at S^0 for the newly picked load.
            curorder = 0
            Call updatelist()
        End If
    End Sub

    Private Sub LoadLB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadLB.SelectedIndexChanged
        Dim nc As Integer
        Dim oc As Integer
        nc = LoadLB.SelectedIndex                                                       'This is the replacement current value for curload
        oc = curload
        If (nc <> oc) And mynumloads > 0 Then                                           'Pass variables off to the interface managing function
            Call changeindex(oc, nc)
        End If
    End Sub

    Private Sub LoadNoNUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadNoNUD.ValueChanged
        curload = CInt(LoadNoNUD.Value) - 1                                                 'To change curload the index of the spin box is always 1 higher than the true array position
        Call updatelist()
    End Sub

    Private Sub WireNoNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WireNoNUD.Leave
        myloads(curload).WireNo = WireNoNUD.Value
        Call updatelist()
    End Sub

    Private Sub PPosNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PPosNUD.Leave
        myloads(curload).PPosn = CInt(PPosNUD.Value)
        Call updatelist()
    End Sub

    Private Sub SDomOrderNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SDomOrderNUD.Leave
        If SDomOrderNUD.Value > myloads(curload).SOrder Then                'See if the required order is higher than that allocated to the load- if so enlarge the allocation for the current loads s domain data
            ReDim Preserve myloads(curload).SCoeffs(SDomOrderNUD.Value)
        End If
        myloads(curload).SOrder = SDomOrderNUD.Value
        SOHSB.Maximum = maxsorder(myloads)
        Call updatelist()
    End Sub

    Private Sub ResNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResNUD.Leave
        If myloads(curload).Ltype = 5 Then
            myloads(curload).Resistance = ResNUD.Value * 1000000
        Else
            myloads(curload).Resistance = ResNUD.Value
        End If
        Call updatelist()
    End Sub

    Private Sub CapNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CapNUD.Leave
        myloads(curload).Capacitance = CapNUD.Value / (1000000000000.0)
        Call updatelist()
    End Sub

    Private Sub IndNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndNUD.Leave
        myloads(curload).Inductance = IndNUD.Value / (1000000.0)
        Call updatelist()
    End Sub

    Private Sub ReaNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReaNUD.Leave
        myloads(curload).Reactance = ReaNUD.Value
        Call updatelist()
    End Sub

    Private Sub CommentTB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommentTB.Leave
        myloads(curload).Comment = CommentTB.Text
        Call updatelist()
    End Sub

    Private Sub NumNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumNUD.Leave
        If curorder <= myloads(curload).SOrder Then myloads(curload).SCoeffs(curorder).Numerator = NumNUD.Value
        Call updatelist()
    End Sub

    Private Sub DenNUD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DenNUD.Leave
        If curorder <= myloads(curload).SOrder Then myloads(curload).SCoeffs(curorder).Denominator = DenNUD.Value
        Call updatelist()
    End Sub


    ''' <summary>
    ''' This repeats the Leave handler on every spin, so the array grows as soon as the order is
    ''' raised. ReDim Preserve keeps the lower-order coefficients already entered, and the array is
    ''' never shrunk when the order drops.
    ''' </summary>
    Private Sub SDomOrderNUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SDomOrderNUD.ValueChanged
        If SDomOrderNUD.Value > myloads(curload).SOrder Then                'See if the required order is higher than that allocated to the load- if so enlarge the allocation for the current loads s domain data
            ReDim Preserve myloads(curload).SCoeffs(SDomOrderNUD.Value)
        End If
        myloads(curload).SOrder = SDomOrderNUD.Value
        If curorder > myloads(curload).SOrder Then
            curorder = myloads(curload).SOrder
        End If
        SOHSB.Maximum = maxsorder(myloads)
        Call updatelist()
    End Sub

    Private Sub InsB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsB.Click
        Dim i As Integer
        ' The new load goes on the end as a copy of the current one. curload is unchanged, so the
        ' current load stays selected.
        mynumloads = mynumloads + 1
        LoadNoNUD.Maximum = mynumloads
        ReDim Preserve myloads(mynumloads)
        myloads(mynumloads - 1) = myloads(curload)                                          'When inserting a new load onto the end of a list simply copy all the settings from the current load 
        i = myloads(mynumloads - 1).SOrder
        ' Whatever its type, the copy gets its own coefficient array of SOrder+1 entries filled
        ' from the current load, so the two loads never share coefficients.
        ReDim Preserve myloads(mynumloads - 1).SCoeffs(i)
        Call updatelist()
    End Sub

    Private Sub DelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelB.Click
        Dim myno As Integer
        Dim lc As Integer
        myno = LoadLB.SelectedIndex

        ' At least one load always remains, so curload 0 and the edit boxes always have a load to
        ' point at.
        If mynumloads > 1 Then                                      ' Try and delete load given a valid address (selected load in load box)- there has to be at least 1 load at the least in the list
            mynumloads = mynumloads - 1                             ' Reduce the numebr of loads by one
            ' Later loads shift down one slot. The array keeps its size, and the left-over last
            ' entry lies past mynumloads, where no loop here reads.
            For lc = myno To mynumloads - 1                         ' For loads beyond the position of the deleted load align them by shifting up one position
                myloads(lc) = myloads(lc + 1)
            Next lc
            curload = 0                                             ' Set thecurrent load to 0 to prevent unforseen errors in other addressing functions and buttons
            curorder = 0
            Call updatelist()                                       ' Update otbloads box and such 
        End If
    End Sub


    Private Sub LoadTypeCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTypeCB.SelectedIndexChanged
        Select Case LoadTypeCB.SelectedIndex
            Case 4 'Impedance
                ResNUD.Enabled = True                                           ' for the given load type selected the interface defined below retuirns to only activate the value spin boxes which are needed- less chance then of errors- these all then have tabstop set to false to recieve parameters- while untseleted fields return values from their preset global settings variable
                ReaNUD.Enabled = True
                IndNUD.Enabled = False
                CapNUD.Enabled = False
                SDomOrderNUD.Enabled = False
                SOHSB.Enabled = False
                NumNUD.Enabled = False
                DenNUD.Enabled = False
            Case 5 'Wire Cond
                ResNUD.Enabled = True
                ReaNUD.Enabled = False
                IndNUD.Enabled = False
                CapNUD.Enabled = False
                SDomOrderNUD.Enabled = False
                SOHSB.Enabled = False
                NumNUD.Enabled = False
                DenNUD.Enabled = False
            Case 6 'S Domain
                ResNUD.Enabled = False
                ReaNUD.Enabled = False
                IndNUD.Enabled = False
                CapNUD.Enabled = False
                SDomOrderNUD.Enabled = True
                SOHSB.Enabled = True
                NumNUD.Enabled = True
                DenNUD.Enabled = True
            Case 0, 1, 2, 3
                ResNUD.Enabled = True
                ReaNUD.Enabled = False
                IndNUD.Enabled = True
                CapNUD.Enabled = True
                SDomOrderNUD.Enabled = False
                SOHSB.Enabled = False
                NumNUD.Enabled = False
                DenNUD.Enabled = False
            Case Else
                MsgBox("oops")
        End Select
        ' The chosen type is written straight into the current load, with index 6 mapped to Ltype
        ' -2.
        Select Case LoadTypeCB.SelectedIndex
            Case 0
                myloads(curload).Ltype = 0                  'Ser.RLC
            Case 1
                myloads(curload).Ltype = 1                  'Para.RLC
            Case 2
                myloads(curload).Ltype = 2                  'Ser.RLC/M
            Case 3
                myloads(curload).Ltype = 3                  'Para.RLC/M
            Case 4
                myloads(curload).Ltype = 4                  'Impedance
            Case 5
                myloads(curload).Ltype = 5                  'Wire condip
            Case 6
                myloads(curload).Ltype = -2                 'Sdomain
            Case Else
                myloads(curload).Ltype = 0
        End Select
        Call updatelist()
    End Sub
End Class
