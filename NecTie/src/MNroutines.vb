Module MNroutines
    ' Geometry that getPARRAY leaves for the solver: per wire (1..NW) the radius, direction cosines
    ' and segment length; per pulse the connections of its two ends and its wire; the points.
    Public RAD() As Double
    Public XS() As Double, YS() As Double, ZS() As Double, SI() As Double
    Public PCON(,) As Integer
    Public IS1() As Integer
    Public X() As Double, Y() As Double, Z() As Double
    ''' <summary>
    ''' Returns the pulse number at ppos percent along wire wn, or -1 when there are no wires. wn
    ''' counts from 1, matching the WPULSE rows. The pulse table is rebuilt on every call.
    ''' </summary>
    Public Function getPNUM(ByVal mw() As ZALLERA.Wire, ByVal fsf As Integer, ByVal NW As Integer, ByVal ppos As Double,
                            ByVal wn As Integer) As Integer
        Dim WPULSE(,) As Integer
        Dim PNUM As Integer
        ReDim WPULSE(NW, 2)
        PNUM = -1
        If NW = 0 Then GoTo exitme
        Call getPARRAY(mw, fsf, NW, WPULSE)
        ' A wire with one pulse, or whose last-pulse entry is 0, always maps to its first-pulse
        ' entry, whatever ppos is; a lone segment whose first-pulse entry is 0 maps to its last.
        If WPULSE(wn, 2) = 0 Or WPULSE(wn, 2) - WPULSE(wn, 1) = 0 Then
            PNUM = WPULSE(wn, 1)
        ElseIf WPULSE(wn, 1) = 0 Then
            PNUM = WPULSE(wn, 2)
        Else
            ' Interpolates linearly between the first and last pulse and rounds with CInt. For
            ' example, pulses 5..15 at ppos 50 give 5 + CInt(500/100) = 10.
            PNUM = WPULSE(wn, 1) + CInt(ppos * (WPULSE(wn, 2) - WPULSE(wn, 1)) / 100)
        End If
exitme:
        getPNUM = PNUM
    End Function

    ''' <summary>
    ''' This is the inverse of getPNUM. The first wire whose pulse range holds PNUM wins, and wn and
    ''' ppos stay -1 when no wire does.
    ''' </summary>
    Public Sub getWN_PPos(ByVal mw() As ZALLERA.Wire, ByVal fsf As Integer, ByVal NW As Integer, ByVal PNUM As Integer,
                          ByRef ppos As Double, ByRef wn As Integer)
        Dim WPULSE(,) As Integer
        ReDim WPULSE(NW, 2)
        wn = -1 : ppos = -1
        If NW = 0 Then GoTo exitme
        Call getPARRAY(mw, fsf, NW, WPULSE)
        For j As Integer = 1 To NW
            If WPULSE(j, 2) = 0 Or WPULSE(j, 2) - WPULSE(j, 1) = 0 Then
                If PNUM = WPULSE(j, 1) Then
                    wn = j : ppos = 100 : Exit For
                End If
            Else
                If PNUM >= WPULSE(j, 1) And PNUM <= WPULSE(j, 2) Then
                    ' The position is rounded to a whole percent. For example, PNUM 8 on pulses
                    ' 5..15 gives CInt(300/10) = 30.
                    wn = j : ppos = CInt(100 * (PNUM - WPULSE(j, 1)) / (WPULSE(j, 2) - WPULSE(j, 1)))
                    ' Position 0 means every pulse of the wire to a load, so the first pulse
                    ' takes a position that getPNUM still maps to it.
                    If ppos = 0 Then ppos = 40 / (WPULSE(j, 2) - WPULSE(j, 1))
                    Exit For
                End If
            End If
        Next j
exitme:
    End Sub

    ''' <summary>
    ''' Fills WPULSE rows 1..NW with the first (column 1) and last (column 2) pulse of each wire.
    ''' The arrays built alongside (radii, direction cosines, segment lengths, pulse connections
    ''' PCON, wire of each pulse IS1 and points X, Y, Z) are left in the module for the solver.
    ''' </summary>
    Public Sub getPARRAY(ByVal mw() As ZALLERA.Wire, ByVal fsf As Integer, ByVal NW As Integer,
                          ByRef WPULSE(,) As Integer)
        Dim XXI() As Double, YYI() As Double, ZZI() As Double
        Dim MARK() As Integer
        Dim IPSEG(,) As Integer
        Dim nsp As Integer, JM As Integer, M As Integer
        Dim NS As Integer, JOLD As Integer
        Dim I As Integer, J As Integer
        Dim SEGS As Double
        Dim X1 As Double, Y1 As Double, Z1 As Double, X2 As Double, Y2 As Double, Z2 As Double
        Dim IFL As Integer, IC1 As Integer, IC2 As Integer
        Dim IP As Integer, JSAVE As Integer, I1 As Integer, IPP As Integer, NREP As Integer, NPEND As Integer
        Dim SS As Double, XS1 As Double, YS1 As Double, ZS1 As Double, DEL As Double
        nsp = NW
        ' Point arrays are sized from the total segment count plus spare room per wire, because
        ' each wire stores up to two points beyond its pulses.
        JM = import.sumsegs(mw, NW)
        M = NW + JM
        ReDim RAD(nsp)
        ReDim XXI(nsp + M), YYI(nsp + M), ZZI(nsp + M), MARK(nsp), IPSEG(nsp, 2)
        ReDim XS(nsp), YS(nsp), ZS(nsp), SI(nsp)
        ReDim WPULSE(nsp, 2), PCON(M, 2), IS1(M)
        ReDim X(M + 2 * NW)
        ReDim Y(M + 2 * NW)
        ReDim Z(M + 2 * NW)
        If nsp = 0 Then GoTo exitme
        '	(PREVIOUS CON EXTENSIONS MUST BE TRANSFORMED)
        '		GET RAW DATA FROM EACH CARD
        NS = fsf
        For I = 1 To nsp
            SEGS = mw(I - 1).Nsegs
            X1 = mw(I - 1).X1
            Y1 = mw(I - 1).Y1
            Z1 = mw(I - 1).Z1
            X2 = mw(I - 1).X2
            Y2 = mw(I - 1).Y2
            Z2 = mw(I - 1).Z2
            RAD(I) = mw(I - 1).Rad
            XXI(I) = X1
            YYI(I) = Y1
            ZZI(I) = Z1
            XXI(I + nsp) = X2
            YYI(I + nsp) = Y2
            ZZI(I + nsp) = Z2

            IFL = 0 : IC1 = 0 : IC2 = 0
            ' A negative self-index in IPSEG marks an end not yet joined to any wire.
            MARK(I) = 0 : IPSEG(I, 1) = -I : IPSEG(I, 2) = -I
            'FIND SEGMENTS ATTACHED AT BOTH ENDS
            If NS <> 1 Then
                If Z1 = 0.0 Then
                    IC1 = -I
                    MARK(I) = -1
                    GoTo P4
                End If
                If Z2 = 0.0 Then
                    IC2 = -I
                    MARK(I) = 1
                    IFL = 1
                End If
            End If
            If I = 1 Then GoTo P4
            ' Only earlier wires are searched, ends must be exactly equal in floating point, and
            ' the first match wins. A negative IC means like ends meet (start to start or end to
            ' end), so the two wires run in opposite directions.
            For J = 1 To I - 1
                If X1 = XXI(J) And Y1 = YYI(J) And Z1 = ZZI(J) Then
                    IC1 = -J
                    IPSEG(I, 1) = J
                    If IPSEG(J, 1) = -J Then
                        IPSEG(J, 1) = J
                        GoTo P4
                    Else
                        GoTo P4
                    End If
                ElseIf X1 = XXI(J + nsp) And Y1 = YYI(J + nsp) And Z1 = ZZI(J + nsp) Then
                    IC1 = J
                    IPSEG(I, 1) = J
                    If IPSEG(J, 2) = -J Then
                        IPSEG(J, 2) = J
                        GoTo P4
                    Else
                        GoTo P4
                    End If
                End If
            Next J
P4:
            If IFL <> 1 Then
                If I <> 1 Then
                    For J = 1 To I - 1
                        If X2 = XXI(J + nsp) And Y2 = YYI(J + nsp) And Z2 = ZZI(J + nsp) Then
                            IC2 = -J
                            IPSEG(I, 2) = J
                            If IPSEG(J, 2) = -J Then
                                IPSEG(J, 2) = J
                                GoTo P6
                            Else
                                GoTo P6
                            End If
                        ElseIf X2 = XXI(J) And Y2 = YYI(J) And Z2 = ZZI(J) Then
                            IC2 = J
                            IPSEG(I, 2) = J
                            If IPSEG(J, 1) = -J Then
                                IPSEG(J, 1) = J
                                GoTo P6
                            Else
                                GoTo P6
                            End If
                        End If
                    Next J
                End If
            End If
P6:
            XS1 = X2 - X1
            YS1 = Y2 - Y1
            ZS1 = Z2 - Z1
            DEL = Math.Sqrt(XS1 * XS1 + YS1 * YS1 + ZS1 * ZS1)
            XS(I) = XS1 / DEL
            YS(I) = YS1 / DEL
            ZS(I) = ZS1 / DEL
            SI(I) = DEL / SEGS
            '	SET UP POINTERS TO LOCATE COORDINATES OF ENDPOINTS AND INSERTED
            '	PTS FROM DATA OF SINGLE SUBSECTION
            IP = JOLD + 1
            WPULSE(I, 1) = IP
            ' A lone segment with a free end stores 0 in that column. With both ends free, JOLD
            ' falls to IP-1, so the wire takes no pulse and the next wire starts at the same IP.
            If SEGS = 1.0 And IC1 = 0 Then
                WPULSE(I, 1) = 0
            End If
            ' A wire gets SEGS+1 pulses, minus one for each free end; a grounded end counts as
            ' joined. For example, SEGS 5 with both ends free takes pulses IP..IP+3.
            JOLD = CInt(IP + SEGS)
            If IC1 = 0 Then
                JOLD = JOLD - 1
            End If
            If IC2 = 0 Then
                JOLD = JOLD - 1
            End If
            WPULSE(I, 2) = JOLD
            If SEGS = 1.0 And IC2 = 0 Then
                WPULSE(I, 2) = 0
            End If
            If JOLD >= IP Then
                'CONNECTING SEGMENT IN THIS SUBSECTION
                For J = IP To JOLD
                    PCON(J, 1) = I
                    PCON(J, 2) = I
                    IS1(J) = I
                Next J
                PCON(IP, 1) = IC1
                PCON(JOLD, 2) = IC2
                ' Each wire's points start at IP+2*(I-1) and use its pulse count plus two slots,
                ' ending at JOLD+2*I. The next wire's block therefore starts right after, with no
                ' gap.
                JSAVE = IP + 2 * (I - 1)
                I1 = JSAVE
                X(JSAVE) = X1 '	SAVE ONE ENDPOINT
                Y(JSAVE) = Y1
                Z(JSAVE) = Z1
                If PCON(IP, 1) <> 0 Then
                    'THIS SEGMENT CONNECTS TO A PRIOR SEGMENT
                    IPP = Math.Abs(PCON(IP, 1))
                    SS = Math.Sign(PCON(IP, 1)) * SI(IPP) '	TRANSF PT CON SEG OF LENGTH SI(IPP)
                    X(JSAVE) = X(JSAVE) - SS * XS(IPP) '	BACKUP 1 SEG. LENGTH
                    Y(JSAVE) = Y(JSAVE) - SS * YS(IPP)
                    If PCON(IP, 1) = -I Then SS = -SS '	IF CON SEG REVERSED
                    Z(JSAVE) = Z(JSAVE) - SS * ZS(IPP)
                    I1 = I1 + 1
                End If
                NREP = JOLD + 2 * I
                '	SAVE TRANSFORMED PTS FOR MAIN SEG
                For J = JSAVE + 1 To NREP
                    NPEND = J - I1
                    X(J) = X1 + NPEND * XS1 / SEGS
                    Y(J) = Y1 + NPEND * YS1 / SEGS
                    Z(J) = Z1 + NPEND * ZS1 / SEGS
                Next J
                '	THIS SEGMENT CONNECTS TO A CON.SEG WHICH MUST BE TRANSFORMED
                If PCON(JOLD, 2) <> 0 Then
                    IPP = Math.Abs(PCON(JOLD, 2))
                    SS = Math.Sign(PCON(JOLD, 2)) * SI(IPP) '	TRANSPT CON SEG OF LENGTH SI(IPP)
                    I1 = NREP - 1
                    X(NREP) = X(I1) + SS * XS(IPP) '	TRANSLATE CON SEG PER SS OF LENGTH SI
                    Y(NREP) = Y(I1) + SS * YS(IPP) '	FROM 1ST CONNECTING POINT
                    If I = -PCON(JOLD, 2) Then SS = -SS '	IF SEG REVERSED TRANSLT NEG DIRECTN
                    Z(NREP) = Z(I1) + SS * ZS(IPP)
                End If
            Else
                '  NO CONNECTING SEGMENT ON THIS SUBSECTION
                JSAVE = IP + 2 * (I - 1)
                X(JSAVE) = X1
                Y(JSAVE) = Y1
                Z(JSAVE) = Z1
                JSAVE = JSAVE + 1
                X(JSAVE) = X2
                Y(JSAVE) = Y2
                Z(JSAVE) = Z2
            End If
        Next I
exitme:
    End Sub
End Module
