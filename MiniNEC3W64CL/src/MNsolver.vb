Imports System.Numerics
''' <summary>
''' The MiniNEC solver shared by both programs: thin-wire method of moments with pulses of current
''' on the segment junctions (getPARRAY's pulse layout), charges as pulses on the segments between
''' them, point matching of the potentials along each pulse and the image in the ground plane
''' z = 0. Each program's MNio module prints the lines and hands in the field and file requests.
''' Lengths in metres, frequency MyAntenna.FrequencyM in MHz, source voltages as peak values.
''' </summary>
Module MNsolver
    Public PWR As Double = 0.0     ' total input power (W) of the last DoCurrents

    Private Const ETA As Double = 376.730313    ' impedance of free space (ohm)
    Private Const MU0 As Double = 0.000001256637061
    Private Const CLIGHT As Double = 299.792458    ' MHz * m
    Private NP As Integer                ' number of pulses
    Private NW As Integer                ' number of wires
    Private FSF As Integer               ' -1 over ground, 1 in free space
    Private WLEN As Double, K As Double  ' wavelength and wave number
    Private WPULSE(,) As Integer
    Private SRCP() As Integer            ' pulse of each source
    Private CUR() As Complex             ' current on each pulse
    Private GRA() As Boolean, GRB() As Boolean    ' first / second half of the pulse is the ground image
    ' Gauss-Legendre points and weights on (-1, 1)
    Private ReadOnly GX() As Double = {-0.960289856497536, -0.796666477413627, -0.525532409916329, -0.18343464249565, 0.18343464249565, 0.525532409916329, 0.796666477413627, 0.960289856497536}
    Private ReadOnly GW() As Double = {0.101228536290376, 0.222381034453374, 0.313706645877887, 0.362683783378362, 0.362683783378362, 0.313706645877887, 0.222381034453374, 0.101228536290376}

    ''' <summary>
    ''' Frequency, geometry and the pulses of the sources; prints wires, pulses, environment,
    ''' sources and loads.
    ''' </summary>
    Sub mnmain()
        Dim I As Integer, J As Integer
        With MyAntenna
            WLEN = CLIGHT / .FrequencyM
            K = 2 * Math.PI / WLEN
            NW = .Geom.NoWires
            FSF = .Env.FreeSpaceFlag
            ReDim WPULSE(NW, 2)
            getPARRAY(.Geom.Wires, FSF, NW, WPULSE)
            NP = 0
            For I = 1 To NW
                NP = Math.Max(NP, Math.Max(WPULSE(I, 1), WPULSE(I, 2)))
            Next
            ReDim GRA(NP), GRB(NP), CUR(NP)
            For J = 1 To NP
                GRA(J) = FSF = -1 And PCON(J, 1) = -IS1(J)
                GRB(J) = FSF = -1 And PCON(J, 2) = -IS1(J)
            Next
            MNPrint("MININEC ANALYSIS")
            MNPrint("FREQUENCY (MHZ) = " & .FrequencyM.ToString("0.0000##") & "    WAVELENGTH (M) = " & WLEN.ToString("0.0000##"))
            For I = 0 To .NumComments - 1
                MNPrint(.Comments(I))
            Next
            MNPrint("")
            MNPrint("NO. OF WIRES: " & NW.ToString)
            MNPrint(" WIRE  SEGS      X1        Y1        Z1        X2        Y2        Z2      RADIUS    PULSES")
            For I = 1 To NW
                With .Geom.Wires(I - 1)
                    MNPrint(I.ToString.PadLeft(5) & .Nsegs.ToString.PadLeft(6) & FN(.X1) & FN(.Y1) & FN(.Z1) & FN(.X2) & FN(.Y2) & FN(.Z2) & FN(.Rad) &
                            "  " & WPULSE(I, 1).ToString & " TO " & WPULSE(I, 2).ToString)
                End With
            Next
            MNPrint("")
            MNPrint("NO. OF PULSES: " & NP.ToString)
            MNPrint("PULSE     X         Y         Z      WIRE  END 1  END 2")
            For J = 1 To NP
                I = J + 2 * IS1(J) - 1
                MNPrint(J.ToString.PadLeft(5) & FN(X(I)) & FN(Y(I)) & FN(Z(I)) & IS1(J).ToString.PadLeft(6) &
                        PCON(J, 1).ToString.PadLeft(7) & PCON(J, 2).ToString.PadLeft(7))
            Next
            MNPrint("")
            If FSF = 1 Then
                MNPrint("ENVIRONMENT: FREE SPACE")
            ElseIf .Env.NumMedia = 0 Then
                MNPrint("ENVIRONMENT: PERFECT GROUND")
            Else
                MNPrint("ENVIRONMENT: " & .Env.NumMedia.ToString & " MEDIA, " & If(.Env.BoundaryType = 1, "LINEAR", "CIRCULAR") & " BOUNDARY")
                MNPrint("MEDIUM  REL. PERM.  COND (S/M)  BOUNDARY    HEIGHT   RADIALS  RADIAL RADIUS")
                For I = 0 To .Env.NumMedia - 1
                    With .Env.EMedia(I)
                        MNPrint((I + 1).ToString.PadLeft(6) & FN(.RDC) & " " & FN(.Cond) & " " & FN(.XorR) & " " & FN(.Height) & " " & .NumRad.ToString.PadLeft(8) & " " & FN(.RadRad))
                    End With
                Next
            End If
            MNPrint("")
            ReDim SRCP(Math.Max(.NumSources - 1, 0))
            MNPrint("NO. OF SOURCES: " & .NumSources.ToString)
            For I = 0 To .NumSources - 1
                SRCP(I) = getPNUM(.Geom.Wires, FSF, NW, .Sources(I).PPosn, .Sources(I).WireNo)
                MNPrint("PULSE " & SRCP(I).ToString & "   VOLTAGE = " & .Sources(I).Magn.ToString("G5") & " AT " & .Sources(I).Phase.ToString("G5") & " DEG.")
            Next
            MNPrint("")
            MNPrint("NO. OF LOADS: " & .NumLoads.ToString)
            For I = 0 To .NumLoads - 1
                With .Loads(I)
                    MNPrint("WIRE " & .WireNo.ToString & " AT " & .PPosn.ToString("G5") & " %   TYPE " & .Ltype.ToString & "   R = " & .Resistance.ToString("G5") &
                            "  X = " & .Reactance.ToString("G5") & "  L = " & .Inductance.ToString("G5") & "  C = " & .Capacitance.ToString("G5") & "  " & .Comment)
                End With
            Next
            MNPrint("")
        End With
        PWR = 0 : NumFPoints = 0
    End Sub

    ''' <summary>
    ''' Fills and solves the impedance matrix, prints the source data and the current on every
    ''' pulse, sets PWR and writes the currents file when asked.
    ''' </summary>
    Sub DoCurrents()
        Dim ZM(NP, NP) As Complex, V(NP) As Complex
        Dim M As Integer, N As Integer, I As Integer, J As Integer
        For M = 1 To NP
            For N = 1 To NP
                ZM(M, N) = ZMN(M, N, 1)
                If FSF = -1 Then ZM(M, N) -= ZMN(M, N, -1)
            Next
        Next
        ' A pulse on the ground junction is matched along its upper half only.
        For M = 1 To NP
            If GRA(M) Or GRB(M) Then
                For N = 1 To NP
                    ZM(M, N) *= 0.5
                Next
            End If
        Next
        With MyAntenna
            For I = 0 To .NumLoads - 1
                For J = 1 To NP
                    If LoadOn(.Loads(I), J) Then ZM(J, J) += LoadZ(.Loads(I), J)
                Next
            Next
            For I = 0 To .NumSources - 1
                If SRCP(I) >= 1 Then V(SRCP(I)) += Complex.FromPolarCoordinates(.Sources(I).Magn, .Sources(I).Phase * Math.PI / 180)
            Next
            CUR = CSolve(ZM, CType(V.Clone(), Complex()), NP)
            PWR = 0
            MNPrint("SOURCE DATA")
            For I = 0 To .NumSources - 1
                If SRCP(I) < 1 Then Continue For
                Dim VS As Complex = Complex.FromPolarCoordinates(.Sources(I).Magn, .Sources(I).Phase * Math.PI / 180)
                Dim IS0 As Complex = CUR(SRCP(I))
                Dim ZS0 As Complex = V(SRCP(I)) / IS0
                Dim PS As Double = 0.5 * (VS * Complex.Conjugate(IS0)).Real
                PWR += PS
                MNPrint("PULSE " & SRCP(I).ToString & "      VOLTAGE = (" & FE(VS.Real) & " , " & FE(VS.Imaginary) & "J)")
                MNPrint("            CURRENT = (" & FE(IS0.Real) & " , " & FE(IS0.Imaginary) & "J)")
                MNPrint("            IMPEDANCE = (" & FE(ZS0.Real) & " , " & FE(ZS0.Imaginary) & "J)")
                MNPrint("            ADMITTANCE = (" & FE((1 / ZS0).Real) & " , " & FE((1 / ZS0).Imaginary) & "J)")
                MNPrint("            POWER = " & FE(PS) & " WATTS")
            Next
            MNPrint("TOTAL POWER = " & FE(PWR) & " WATTS")
            MNPrint("")
            MNPrint("CURRENT DATA")
            MNPrint("PULSE      REAL         IMAGINARY     MAGNITUDE     PHASE")
            Dim CFN As String = CurrentsFile(), FNUM As Integer = 0
            If CFN <> "" Then
                FNUM = FreeFile()
                FileOpen(FNUM, CFN, OpenMode.Output)
                PrintLine(FNUM, "PULSE,REAL,IMAGINARY,MAGNITUDE,PHASE")
            End If
            For J = 1 To NP
                Dim CL As Complex = CUR(J)
                MNPrint(J.ToString.PadLeft(5) & "  " & FE(CL.Real) & "  " & FE(CL.Imaginary) & "  " & FE(CL.Magnitude) & "  " & (CL.Phase * 180 / Math.PI).ToString("0.00").PadLeft(8))
                If FNUM <> 0 Then PrintLine(FNUM, J.ToString & "," & C2D(CL.Real.ToString("E6")) & "," & C2D(CL.Imaginary.ToString("E6")) & "," &
                                            C2D(CL.Magnitude.ToString("E6")) & "," & C2D((CL.Phase * 180 / Math.PI).ToString("0.00")))
            Next
            If FNUM <> 0 Then FileClose(FNUM)
            MNPrint("")
        End With
    End Sub

    ''' <summary>
    ''' Far field over the zenith and azimuth grid: gain in dBi or field in V/m, with the ground's
    ''' reflection; fills Field and NumFPoints in dBi mode.
    ''' </summary>
    Sub FarField()
        Dim ZeIni As Double, ZeInc As Double, ZeNum As Integer, AzIni As Double, AzInc As Double, AzNum As Integer
        Dim dBi As Boolean, RadDist As Double, Power As Double, AvgType As Integer, FFN As String = ""
        FFRequest(ZeIni, ZeInc, ZeNum, AzIni, AzInc, AzNum, dBi, RadDist, Power, AvgType, FFN)
        Dim IZ As Integer, IA As Integer, NF As Integer = 0
        Dim ET As Complex, EP As Complex, GMAX As FieldPoint, AVG As Double = 0, SA As Double = 0
        Dim SCL As Double = If(PWR > 0, Math.Sqrt(Power / PWR), 0)
        Dim FNUM As Integer = 0
        NumFPoints = 0
        GMAX.Total = -1000
        ReDim Field(Math.Max(ZeNum * AzNum - 1, 0))
        If FFN <> "" Then
            FNUM = FreeFile()
            FileOpen(FNUM, FFN, OpenMode.Output)
        End If
        MNPrint("FAR FIELD")
        If dBi Then
            If AvgType <> 2 Then PUTLINE(FNUM, "ZENITH   AZIMUTH      VERTICAL    HORIZONTAL     TOTAL (DBI)")
        Else
            MNPrint("RADIAL DISTANCE = " & RadDist.ToString("G6") & " METRES    POWER = " & Power.ToString("G6") & " WATTS")
            PUTLINE(FNUM, "ZENITH   AZIMUTH    E(THETA) MAG    PHASE    E(PHI) MAG      PHASE    TOTAL (V/M)")
        End If
        For IZ = 0 To ZeNum - 1
            Dim TH As Double = ZeIni + IZ * ZeInc
            For IA = 0 To AzNum - 1
                Dim PH As Double = AzIni + IA * AzInc
                Dim ROW As String = TH.ToString("0.0").PadLeft(6) & PH.ToString("0.0").PadLeft(9)
                Dim FP As FieldPoint
                FP.Theta = TH : FP.Phi = PH
                ' solid angle of the sample: trapezoid in zenith, so the first and last rows count half
                Dim SW As Double = Math.Sin(TH * Math.PI / 180) * If(ZeNum > 1, ZeInc * Math.PI / 180 * If(IZ = 0 Or IZ = ZeNum - 1, 0.5, 1), Math.PI) *
                                   If(AzNum > 1, AzInc * Math.PI / 180, 2 * Math.PI)
                SA += SW
                If FSF = -1 And TH > 90.0001 Then
                    FP.V = -999 : FP.H = -999 : FP.Total = -999
                    ROW &= "   (BELOW GROUND)"
                Else
                    FFVector(TH * Math.PI / 180, PH * Math.PI / 180, ET, EP)
                    If dBi Then
                        Dim GF As Double = If(PWR > 0, K * K * ETA / (8 * Math.PI * PWR), 0)
                        Dim GV As Double = GF * ET.Magnitude ^ 2, GH As Double = GF * EP.Magnitude ^ 2
                        FP.V = DB(GV) : FP.H = DB(GH) : FP.Total = DB(GV + GH)
                        AVG += (GV + GH) * SW
                        ROW &= FP.V.ToString("0.00").PadLeft(14) & FP.H.ToString("0.00").PadLeft(14) & FP.Total.ToString("0.00").PadLeft(14)
                    Else
                        ' far field -j k eta / (4 pi r) e^(-jkr) times the radiation vector
                        Dim FF As Complex = -Complex.ImaginaryOne * K * ETA / (4 * Math.PI * RadDist) * Complex.FromPolarCoordinates(SCL, -K * RadDist)
                        ET *= FF : EP *= FF
                        FP.V = ET.Magnitude : FP.H = EP.Magnitude : FP.Total = Math.Sqrt(FP.V ^ 2 + FP.H ^ 2)
                        ROW &= "  " & FE(FP.V) & (ET.Phase * 180 / Math.PI).ToString("0.00").PadLeft(9) & "  " & FE(FP.H) &
                               (EP.Phase * 180 / Math.PI).ToString("0.00").PadLeft(9) & "  " & FE(FP.Total)
                    End If
                End If
                If FP.Total > GMAX.Total Then GMAX = FP
                Field(NF) = FP : NF += 1
                If AvgType <> 2 Then PUTLINE(FNUM, ROW)
            Next
        Next
        If dBi Then
            NumFPoints = NF
            MNPrint("MAXIMUM GAIN = " & GMAX.Total.ToString("0.00") & " DBI AT ZENITH " & GMAX.Theta.ToString("0.0") & " AZIMUTH " & GMAX.Phi.ToString("0.0"))
            If SA > 0 Then AVG /= SA
            If AvgType <> 0 Then PUTLINE(FNUM, "AVERAGE GAIN = " & AVG.ToString("0.0000") & "  (" & DB(AVG).ToString("0.00") & " DB)")
        End If
        If FNUM <> 0 Then FileClose(FNUM)
        MNPrint("")
    End Sub

    ''' <summary>
    ''' Electric (V/m) or magnetic (A/m) near field over the x, y, z grid at the power asked for.
    ''' </summary>
    Sub NearField()
        Dim XIni As Double, XInc As Double, XNum As Integer, YIni As Double, YInc As Double, YNum As Integer
        Dim ZIni As Double, ZInc As Double, ZNum As Integer, Efield As Boolean, Power As Double, NFN As String = ""
        NFRequest(Efield, XIni, XInc, XNum, YIni, YInc, YNum, ZIni, ZInc, ZNum, Power, NFN)
        Dim SCL As Double = If(PWR > 0, Math.Sqrt(Power / PWR), 0)
        Dim D As Double = WLEN * 0.0001
        Dim DX() As Double = {0, D, -D, 0, 0, 0, 0}, DY() As Double = {0, 0, 0, D, -D, 0, 0}, DZ() As Double = {0, 0, 0, 0, 0, D, -D}
        Dim FNUM As Integer = 0
        Dim IX As Integer, IY As Integer, IZ As Integer, L As Integer
        If NFN <> "" Then
            FNUM = FreeFile()
            FileOpen(FNUM, NFN, OpenMode.Output)
        End If
        MNPrint(If(Efield, "NEAR ELECTRIC FIELDS (V/M)", "NEAR MAGNETIC FIELDS (A/M)") & "    POWER = " & Power.ToString("G6") & " WATTS")
        PUTLINE(FNUM, "     X         Y         Z        X MAG      PHASE      Y MAG      PHASE      Z MAG      PHASE      TOTAL")
        For IX = 0 To XNum - 1
            For IY = 0 To YNum - 1
                For IZ = 0 To ZNum - 1
                    Dim PX As Double = XIni + IX * XInc, PY As Double = YIni + IY * YInc, PZ As Double = ZIni + IZ * ZInc
                    Dim E(2) As Complex, FS(6)() As Complex, QS(6) As Complex
                    ' potentials at the point (0) and a step D either side of it along x, y and z (1 to 6)
                    For L = 0 To 6
                        POT(PX + DX(L), PY + DY(L), PZ + DZ(L), FS(L), QS(L))
                    Next
                    For L = 0 To 2
                        If Efield Then
                            ' E = -j eta/(4 pi) (k F - grad Q / k)
                            E(L) = -Complex.ImaginaryOne * ETA / (4 * Math.PI) * (K * FS(0)(L) - (QS(2 * L + 1) - QS(2 * L + 2)) / (2 * D * K)) * SCL
                        Else
                            ' H = curl F / (4 pi)
                            Dim L1 As Integer = (L + 1) Mod 3, L2 As Integer = (L + 2) Mod 3
                            E(L) = (FS(2 * L1 + 1)(L2) - FS(2 * L1 + 2)(L2) - FS(2 * L2 + 1)(L1) + FS(2 * L2 + 2)(L1)) * SCL / (8 * Math.PI * D)
                        End If
                    Next
                    Dim ROW As String = FN(PX) & FN(PY) & FN(PZ)
                    For L = 0 To 2
                        ROW &= "  " & FE(E(L).Magnitude) & (E(L).Phase * 180 / Math.PI).ToString("0.00").PadLeft(8)
                    Next
                    ROW &= "  " & FE(Math.Sqrt(E(0).Magnitude ^ 2 + E(1).Magnitude ^ 2 + E(2).Magnitude ^ 2))
                    PUTLINE(FNUM, ROW)
                Next
            Next
        Next
        If FNUM <> 0 Then FileClose(FNUM)
        MNPrint("")
    End Sub

    ' Prints a table line, and writes it to file FNUM when that is open.
    Private Sub PUTLINE(ByVal FNUM As Integer, ByVal S As String)
        MNPrint(S)
        If FNUM <> 0 Then PrintLine(FNUM, S)
    End Sub

    Private Function FN(ByVal V As Double) As String
        Return V.ToString("0.0000").PadLeft(10)
    End Function

    Private Function FE(ByVal V As Double) As String
        Return V.ToString("0.00000E+00").PadLeft(12)
    End Function

    Private Function DB(ByVal G As Double) As Double
        If G <= 0 Then Return -999
        Return Math.Max(10 * Math.Log10(G), -999)
    End Function

    ''' <summary>
    ''' Point P of pulse J: P 0 the pulse centre (the junction), -1 and 1 the far ends of the two
    ''' segments it touches, all with z times G (G -1 gives the image in the ground plane).
    ''' </summary>
    Private Sub PT(ByVal J As Integer, ByVal P As Integer, ByVal G As Integer, ByRef PX As Double, ByRef PY As Double, ByRef PZ As Double)
        Dim I As Integer = J + 2 * IS1(J) - 1 + P
        PX = X(I) : PY = Y(I) : PZ = G * Z(I)
    End Sub

    ' Radius of the wire that half H (1 or 2) of pulse J lies on.
    Private Function HRAD(ByVal J As Integer, ByVal H As Integer) As Double
        If PCON(J, H) <> 0 Then Return RAD(Math.Abs(PCON(J, H)))
        Return RAD(IS1(J))
    End Function

    ''' <summary>
    ''' Integral of exp(-jkR)/R along the straight line A to B, R measured from point O to the
    ''' surface (reduced kernel, radius RA): the 1/R part exactly, the rest by Gauss-Legendre.
    ''' </summary>
    Private Function PSI(ByVal OX As Double, ByVal OY As Double, ByVal OZ As Double, ByVal AX As Double, ByVal AY As Double, ByVal AZ As Double,
                         ByVal BX As Double, ByVal BY As Double, ByVal BZ As Double, ByVal RA As Double) As Complex
        Dim SL As Double = Math.Sqrt((BX - AX) ^ 2 + (BY - AY) ^ 2 + (BZ - AZ) ^ 2)
        If SL = 0 Then Return Complex.Zero
        Dim T0 As Double = ((OX - AX) * (BX - AX) + (OY - AY) * (BY - AY) + (OZ - AZ) * (BZ - AZ)) / SL
        Dim D2 As Double = Math.Max((OX - AX) ^ 2 + (OY - AY) ^ 2 + (OZ - AZ) ^ 2 - T0 * T0, 0) + RA * RA
        Dim D As Double = Math.Sqrt(D2)
        Dim RE As Double = ASINH((SL - T0) / D) + ASINH(T0 / D), IM As Double = 0
        Dim I As Integer
        For I = 0 To 7
            Dim T As Double = SL * (1 + GX(I)) / 2 - T0
            Dim R As Double = Math.Sqrt(T * T + D2)
            RE += GW(I) * SL / 2 * (Math.Cos(K * R) - 1) / R
            IM -= GW(I) * SL / 2 * Math.Sin(K * R) / R
        Next
        Return New Complex(RE, IM)
    End Function

    Private Function ASINH(ByVal V As Double) As Double
        Return Math.Sign(V) * Math.Log(Math.Abs(V) + Math.Sqrt(V * V + 1))
    End Function

    ''' <summary>
    ''' Voltage along pulse M from unit current on pulse N (G -1: N's image, with its current
    ''' reversed by the caller): j eta/(4 pi) [k dl(M).s psi - (1/k) difference of the charge
    ''' potentials between M's ends].
    ''' </summary>
    Private Function ZMN(ByVal M As Integer, ByVal N As Integer, ByVal G As Integer) As Complex
        Dim OX As Double, OY As Double, OZ As Double, AX As Double, AY As Double, AZ As Double, BX As Double, BY As Double, BZ As Double
        Dim CX As Double, CY As Double, CZ As Double, EX As Double, EY As Double, EZ As Double, FX As Double, FY As Double, FZ As Double
        ' pulse M: centre O, ends of its testing path E (first half) and F (second half)
        PT(M, -1, 1, AX, AY, AZ) : PT(M, 0, 1, OX, OY, OZ) : PT(M, 1, 1, BX, BY, BZ)
        EX = (AX + OX) / 2 : EY = (AY + OY) / 2 : EZ = (AZ + OZ) / 2
        FX = (BX + OX) / 2 : FY = (BY + OY) / 2 : FZ = (BZ + OZ) / 2
        ' pulse N: A, C, B
        PT(N, -1, G, AX, AY, AZ) : PT(N, 0, G, CX, CY, CZ) : PT(N, 1, G, BX, BY, BZ)
        Dim VEC As Complex = Complex.Zero, SCA As Complex = Complex.Zero
        Dim DA As Double = Math.Sqrt((CX - AX) ^ 2 + (CY - AY) ^ 2 + (CZ - AZ) ^ 2)
        Dim DB0 As Double = Math.Sqrt((BX - CX) ^ 2 + (BY - CY) ^ 2 + (BZ - CZ) ^ 2)
        If Not GRA(N) And DA > 0 Then
            Dim RA As Double = HRAD(N, 1)
            VEC += ((FX - EX) * (CX - AX) + (FY - EY) * (CY - AY) + (FZ - EZ) * (CZ - AZ)) / DA *
                   PSI(OX, OY, OZ, (AX + CX) / 2, (AY + CY) / 2, (AZ + CZ) / 2, CX, CY, CZ, RA)
            SCA += (PSI(EX, EY, EZ, AX, AY, AZ, CX, CY, CZ, RA) - PSI(FX, FY, FZ, AX, AY, AZ, CX, CY, CZ, RA)) / DA
        End If
        If Not GRB(N) And DB0 > 0 Then
            Dim RB As Double = HRAD(N, 2)
            VEC += ((FX - EX) * (BX - CX) + (FY - EY) * (BY - CY) + (FZ - EZ) * (BZ - CZ)) / DB0 *
                   PSI(OX, OY, OZ, CX, CY, CZ, (BX + CX) / 2, (BY + CY) / 2, (BZ + CZ) / 2, RB)
            SCA += (PSI(FX, FY, FZ, CX, CY, CZ, BX, BY, BZ, RB) - PSI(EX, EY, EZ, CX, CY, CZ, BX, BY, BZ, RB)) / DB0
        End If
        Return Complex.ImaginaryOne * ETA / (4 * Math.PI) * (K * VEC - SCA / K)
    End Function

    ''' <summary>
    ''' Potentials at a point from the pulses and their images: F, the sum of current times
    ''' direction times psi over the half segments (the vector potential over mu/(4 pi)), x, y and
    ''' z; Q, the sum over the segment charges of the current step over the length times psi.
    ''' </summary>
    Private Sub POT(ByVal OX As Double, ByVal OY As Double, ByVal OZ As Double, ByRef F() As Complex, ByRef Q As Complex)
        Dim J As Integer, G As Integer, H As Integer
        Dim AX As Double, AY As Double, AZ As Double, CX As Double, CY As Double, CZ As Double
        ReDim F(2)
        Q = Complex.Zero
        For G = 1 To If(FSF = -1, -1, 1) Step -2
            For J = 1 To NP
                PT(J, 0, G, CX, CY, CZ)
                For H = -1 To 1 Step 2
                    If (H = -1 And GRA(J)) Or (H = 1 And GRB(J)) Then Continue For
                    PT(J, H, G, AX, AY, AZ)
                    Dim SL As Double = Math.Sqrt((AX - CX) ^ 2 + (AY - CY) ^ 2 + (AZ - CZ) ^ 2)
                    If SL = 0 Then Continue For
                    Dim RH As Double = HRAD(J, (H + 3) \ 2), GI As Complex = G * CUR(J) / SL
                    Dim P As Complex = GI * PSI(OX, OY, OZ, CX, CY, CZ, (AX + CX) / 2, (AY + CY) / 2, (AZ + CZ) / 2, RH)
                    F(0) += H * (AX - CX) * P : F(1) += H * (AY - CY) * P : F(2) += H * (AZ - CZ) * P
                    Q += H * GI * PSI(OX, OY, OZ, AX, AY, AZ, CX, CY, CZ, RH)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Radiation vector in direction (TH, PH), split into its theta (ET) and phi (EP) parts; over
    ''' ground the image adds, weighted by the reflection coefficients of the medium under the
    ''' reflection point (1 for perfect ground).
    ''' </summary>
    Private Sub FFVector(ByVal TH As Double, ByVal PH As Double, ByRef ET As Complex, ByRef EP As Complex)
        Dim UX As Double = Math.Sin(TH) * Math.Cos(PH), UY As Double = Math.Sin(TH) * Math.Sin(PH), UZ As Double = Math.Cos(TH)
        Dim TX As Double = Math.Cos(TH) * Math.Cos(PH), TY As Double = Math.Cos(TH) * Math.Sin(PH), TZ As Double = -Math.Sin(TH)
        Dim PX As Double = -Math.Sin(PH), PY As Double = Math.Cos(PH)
        Dim J As Integer, G As Integer, H As Integer
        Dim AX As Double, AY As Double, AZ As Double, CX As Double, CY As Double, CZ As Double
        ET = Complex.Zero : EP = Complex.Zero
        For J = 1 To NP
            For G = 1 To If(FSF = -1, -1, 1) Step -2
                Dim RV As Complex = Complex.One, RH As Complex = Complex.One, HT As Double = 0
                If G = -1 And MyAntenna.Env.NumMedia > 0 Then
                    PT(J, 0, 1, CX, CY, CZ)
                    Reflect(CX, CY, CZ, TH, PH, RV, RH, HT)
                End If
                PT(J, 0, G, CX, CY, CZ)
                CZ += 2 * HT * (1 - G) / 2
                Dim NT As Complex = Complex.Zero, NPH As Complex = Complex.Zero
                For H = -1 To 1 Step 2
                    If (H = -1 And GRA(J)) Or (H = 1 And GRB(J)) Then Continue For
                    PT(J, H, G, AX, AY, AZ)
                    AZ += 2 * HT * (1 - G) / 2
                    ' half segment from C to the midpoint M of C and A; current flows along H (A - C)
                    Dim MX As Double = (AX + CX) / 2, MY As Double = (AY + CY) / 2, MZ As Double = (AZ + CZ) / 2
                    Dim SX As Double = H * (MX - CX), SY As Double = H * (MY - CY), SZ As Double = H * (MZ - CZ)
                    Dim PSIH As Double = K * (UX * SX + UY * SY + UZ * SZ) / 2
                    Dim SNC As Double = If(Math.Abs(PSIH) < 0.000000001, 1, Math.Sin(PSIH) / PSIH)
                    Dim EPH As Complex = Complex.FromPolarCoordinates(SNC, K * (UX * (MX + CX) + UY * (MY + CY) + UZ * (MZ + CZ)) / 2)
                    NT += (SX * TX + SY * TY + SZ * TZ) * EPH
                    NPH += (SX * PX + SY * PY) * EPH
                Next
                ET += G * CUR(J) * RV * NT
                EP += G * CUR(J) * RH * NPH
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reflection coefficients, relative to perfect ground, of the medium under the point where
    ''' the ray from (CX, CY, CZ) toward (TH, PH) meets the ground; HT is that medium's height.
    ''' </summary>
    Private Sub Reflect(ByVal CX As Double, ByVal CY As Double, ByVal CZ As Double, ByVal TH As Double, ByVal PH As Double,
                        ByRef RV As Complex, ByRef RH As Complex, ByRef HT As Double)
        Dim I As Integer, C As Double
        With MyAntenna.Env
            Dim RX As Double = CX + CZ * Math.Tan(TH) * Math.Cos(PH), RY As Double = CY + CZ * Math.Tan(TH) * Math.Sin(PH)
            Dim RR As Double = Math.Sqrt(RX * RX + RY * RY)
            C = If(.BoundaryType = 1, RX, RR)
            I = 0
            While I < .NumMedia - 1 AndAlso C > .EMedia(I).XorR
                I += 1
            End While
            With .EMedia(I)
                HT = .Height
                ' complex relative permittivity: eps - j sigma / (omega eps0), omega eps0 = k / eta
                Dim EC As Complex = New Complex(.RDC, -.Cond * ETA / K)
                If I = 0 And .NumRad > 0 And RR <= .XorR Then
                    ' radial screen, out to XorR, in parallel with the ground's surface impedance;
                    ' touching radials reflect as perfect ground
                    Dim RHO As Double = Math.Max(RR, .RadRad)
                    Dim SP As Double = 2 * Math.PI * RHO / .NumRad
                    If SP <= 2 * Math.PI * .RadRad Then RV = 1 : RH = 1 : Return
                    Dim ZS As Complex = Complex.ImaginaryOne * ETA * K * SP / (2 * Math.PI) * Math.Log(SP / (2 * Math.PI * .RadRad))
                    Dim ZG As Complex = ETA / Complex.Sqrt(EC)
                    Dim ZP As Complex = ZG * ZS / (ZG + ZS)
                    EC = (ETA / ZP) * (ETA / ZP)
                End If
                Dim SE As Double = Math.Cos(TH), CE2 As Double = Math.Sin(TH) ^ 2
                Dim RT As Complex = Complex.Sqrt(EC - CE2)
                RV = (EC * SE - RT) / (EC * SE + RT)
                RH = -(SE - RT) / (SE + RT)
            End With
        End With
    End Sub

    ' True when load LD sits on pulse J: WireNo 0 every wire, PPosn 0 every pulse of the wire.
    Private Function LoadOn(ByRef LD As Load, ByVal J As Integer) As Boolean
        If LD.WireNo <> 0 And LD.WireNo <> IS1(J) Then Return False
        If LD.PPosn = 0 Then Return True
        Return getPNUM(MyAntenna.Geom.Wires, FSF, NW, LD.PPosn, IS1(J)) = J
    End Function

    ''' <summary>
    ''' Impedance of load LD on pulse J at this frequency.
    ''' </summary>
    Private Function LoadZ(ByRef LD As Load, ByVal J As Integer) As Complex
        Dim W As Double = 2 * Math.PI * MyAntenna.FrequencyM * 1000000.0
        Dim JW As Complex = New Complex(0, W)
        Dim AX As Double, AY As Double, AZ As Double, BX As Double, BY As Double, BZ As Double, CX As Double, CY As Double, CZ As Double
        PT(J, -1, 1, AX, AY, AZ) : PT(J, 0, 1, CX, CY, CZ) : PT(J, 1, 1, BX, BY, BZ)
        ' pulse length: its two half segments along the wire, less a half that is the ground image
        Dim PL As Double = (If(GRA(J), 0, Math.Sqrt((CX - AX) ^ 2 + (CY - AY) ^ 2 + (CZ - AZ) ^ 2)) + If(GRB(J), 0, Math.Sqrt((BX - CX) ^ 2 + (BY - CY) ^ 2 + (BZ - CZ) ^ 2))) / 2
        Dim ZL As Complex = Complex.Zero, YL As Complex = Complex.Zero
        With LD
            Select Case .Ltype
                Case 0, 2
                    ZL = .Resistance + JW * .Inductance
                    If .Capacitance <> 0 Then ZL += 1 / (JW * .Capacitance)
                Case 1, 3, 6
                    Dim R As Double = If(.Ltype = 6, .Resistance * MyAntenna.FrequencyM, .Resistance)
                    If R <> 0 Then YL += 1 / R
                    If .Inductance <> 0 Then YL += 1 / (JW * .Inductance)
                    YL += JW * .Capacitance
                    If YL <> Complex.Zero Then ZL = 1 / YL
                Case 4
                    ZL = New Complex(.Resistance, .Reactance)
                Case 5
                    ' skin effect of a round wire of conductivity Resistance (S/m), per metre
                    If .Resistance > 0 Then ZL = New Complex(1, 1) * Math.Sqrt(W * MU0 / (2 * .Resistance)) / (2 * Math.PI * RAD(IS1(J))) * PL
                Case -2
                    Dim I As Integer
                    Dim NUM As Complex = Complex.Zero, DEN As Complex = Complex.Zero
                    For I = 0 To .SOrder
                        NUM += .SCoeffs(I).Numerator * Complex.Pow(JW, I)
                        DEN += .SCoeffs(I).Denominator * Complex.Pow(JW, I)
                    Next
                    If DEN <> Complex.Zero Then ZL = NUM / DEN
            End Select
            If .Ltype = 2 Or .Ltype = 3 Then ZL *= PL
        End With
        Return ZL
    End Function

    ''' <summary>
    ''' Solves A(1..N, 1..N) x = B by Gaussian elimination with partial pivoting.
    ''' </summary>
    Private Function CSolve(ByVal A(,) As Complex, ByVal B() As Complex, ByVal N As Integer) As Complex()
        Dim I As Integer, J As Integer, R As Integer, P As Integer
        Dim T As Complex
        Dim XO(N) As Complex
        For I = 1 To N
            P = I
            For R = I + 1 To N
                If A(R, I).Magnitude > A(P, I).Magnitude Then P = R
            Next
            If P <> I Then
                For J = 1 To N
                    T = A(I, J) : A(I, J) = A(P, J) : A(P, J) = T
                Next
                T = B(I) : B(I) = B(P) : B(P) = T
            End If
            For R = I + 1 To N
                T = A(R, I) / A(I, I)
                If T = Complex.Zero Then Continue For
                For J = I To N
                    A(R, J) -= T * A(I, J)
                Next
                B(R) -= T * B(I)
            Next
        Next
        For I = N To 1 Step -1
            T = B(I)
            For J = I + 1 To N
                T -= A(I, J) * XO(J)
            Next
            XO(I) = T / A(I, I)
        Next
        Return XO
    End Function
End Module
