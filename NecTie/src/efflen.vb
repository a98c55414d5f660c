' Keeps the Yagi design record in MyYagi with its defaults and code-to-name tables, writes it to a
' text file, parses and converts numbers, and turns a flat wire antenna held in MyAntenna into
' uniform single-wire elements. LoadYagi and ConvertToMonotaper follow one path. They check that
' every wire lies at one height along one axis, join touching wires into chains grouped by Y
' position, and split each chain's left half into components from the centre outwards. EFFLEN then
' reduces those components to one equivalent half-length and diameter per element. LoadYagi stores
' the result in MyYagi, which SaveFile writes, while ConvertToMonotaper rewrites MyAntenna's
' wires, loads and source instead; initializeme must run first so MyYagi's element array exists
' before inityagi writes element 0.
Imports System.Math

Module efflen
    ''' <summary>
    ''' One element of the design. As LoadYagi fills it, ELength is the full length, EPosn the
    ''' distance from the rearmost element and EDiam the diameter, all in metres. EType indexes
    ''' ETypeTypes, EMaterial indexes EMaterialTypes, Edrv is 1 on the driven element, and NumSegs
    ''' reads P1 and P2 for some types.
    ''' </summary>
    Public Structure AElement
        Public ELength, EPosn, EDiam As Single
        Public EMaterial, EType, ESegs, Edrv As Integer
        Public P1, P2 As Single
    End Structure
    ''' <summary>
    ''' The whole design record. Elem is 0-based and only its first Noel entries are used. FREQ
    ''' pairs with SoL so that SoL / FREQ is the wavelength in metres, as Metres2Other uses it.
    ''' LoadYagi sets TotNumSegs from NumSegs.
    ''' </summary>
    Public Structure Yagi
        Public Elem() As AElement
        Public Noel As Integer
        Public FREQ As Single
        Public Title, LASTSAV, Source As String
        Public GAINDB, FBRDB, REALZ, IMAGZ As Single
        Public Comments, MYFILENAME As String
        Public TotNumSegs As Integer
        Public LastEltype As String
        Public EFF As Single
        Public MATCHT As String
        Public MLENGTH, MSPACE, MDIAM, MCAP, MCAP2, BOOMDIAM, BCF, ZREQ, SEFDIAM, ZO, AP12, XIN As Single
        Public NumDetails As Integer
        Public Details() As String
        Public Sub New(ByVal Yagin As Yagi)
            ReDim Yagin.Elem(50)
            Yagin.Noel = 1
            Yagin.FREQ = 299.79245F
            Yagin.Title = "NONE"
            Yagin.LASTSAV = "NEVER"
            Yagin.Source = "NONE"
            Yagin.GAINDB = 0
            Yagin.FBRDB = 0
            Yagin.REALZ = 0
            Yagin.IMAGZ = 0
            Yagin.Comments = "NONE"
            Yagin.MYFILENAME = "NONE"
            Yagin.TotNumSegs = 0
            Yagin.LastEltype = "NONE"
            Yagin.EFF = 100
            Yagin.MATCHT = "DIRECT"
            Yagin.MLENGTH = 0
            Yagin.MSPACE = 0
            Yagin.MDIAM = 0
            Yagin.MCAP = 0
            Yagin.MCAP2 = 0
            Yagin.BOOMDIAM = 0
            Yagin.BCF = 0
            Yagin.ZREQ = 50
            Yagin.SEFDIAM = 0
            Yagin.ZO = 0
            Yagin.AP12 = 0
            Yagin.XIN = 0
            Yagin.Elem(0).ELength = 0.5
            Yagin.Elem(0).EDiam = 0.001
            Yagin.Elem(0).EPosn = 0
            Yagin.Elem(0).EType = 0
            Yagin.Elem(0).EMaterial = 0
            Yagin.Elem(0).ESegs = 0
            Yagin.Elem(0).Edrv = 1
            Yagin.Elem(0).P1 = 0
            Yagin.Elem(0).P2 = 0
            Yagin.NumDetails = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Prepares the shared state at start-up: sizes MyYagi's element array, resets the record
    ''' through inityagi and fills the name tables whose indexes are the EType and EMaterial codes.
    ''' </summary>
    Public Sub initializeme()
        ' Gives 51 slots, indices 0 to Maxels; inityagi writes Elem(0) and would fail on an
        ' unsized array.
        ReDim MyYagi.Elem(50)
        inityagi(MyYagi)
        ' Indexes match the EType cases in NumSegs: 0 counts as ESegs, 1 as four times ESegs, 2, 4
        ' and 5 by the folded formula, and 3 as P2 times ESegs.
        ETypeTypes(0) = "Dipole"
        ETypeTypes(1) = "SQuad"
        ETypeTypes(2) = "Folded"
        ETypeTypes(3) = "Multi"
        ETypeTypes(4) = "FoldFlatF"
        ETypeTypes(5) = "FoldFlatB"
        ' Indexes match the codes Cond2YCMedia returns, so index 0 is also the code for no
        ' conductivity or one outside every band.
        EMaterialTypes(0) = "Lossless"
        EMaterialTypes(1) = "Copper"
        EMaterialTypes(2) = "Aluminium"
        EMaterialTypes(3) = "Brass"
        EMaterialTypes(4) = "Iron"
        EMaterialTypes(5) = "SSteel"
        EMaterialTypes(6) = "6063-T832"
        EMaterialTypes(7) = "6061-T6"
        EMaterialTypes(8) = "Steel"
        EMaterialTypes(9) = "Phos.Bron."
        EMaterialTypes(10) = "Silver"
    End Sub
    ''' <summary>
    ''' Resets a record to one driven element of 15 segments; TotNumSegs 15 is what NumSegs gives
    ''' for that single EType 0 element. The caller must have sized Elem. Entries past 0 keep their
    ''' old values and are hidden only by Noel = 1.
    ''' </summary>
    Public Sub inityagi(ByRef myya As Yagi)
        myya.Noel = 1
        ' With FREQ almost equal to SoL the wavelength is about 1 m, so the default 0.5 m element
        ' is close to half a wavelength.
        myya.FREQ = 299.79245F
        myya.Title = "NONE"
        myya.LASTSAV = "NEVER"
        myya.Source = "NONE"
        myya.GAINDB = 0
        myya.FBRDB = 0
        myya.REALZ = 0
        myya.IMAGZ = 0
        myya.Comments = "NONE"
        myya.MYFILENAME = "NONE"
        myya.TotNumSegs = 15
        myya.LastEltype = "NONE"
        myya.EFF = 100
        myya.MATCHT = "DIRECT"
        myya.MLENGTH = 0
        myya.MSPACE = 0
        myya.MDIAM = 0
        myya.MCAP = 0
        myya.MCAP2 = 0
        myya.BOOMDIAM = 0
        myya.BCF = 0
        myya.ZREQ = 50
        myya.SEFDIAM = 0
        myya.ZO = 0
        myya.AP12 = 0
        myya.XIN = 0
        myya.Elem(0).ELength = 0.5
        myya.Elem(0).EDiam = 0.001
        myya.Elem(0).EPosn = 0
        myya.Elem(0).EType = 0
        myya.Elem(0).EMaterial = 0
        myya.Elem(0).ESegs = 15
        myya.Elem(0).Edrv = 1
        myya.Elem(0).P1 = 0
        myya.Elem(0).P2 = 0
        myya.NumDetails = 0
        ' A one-slot Details array with NumDetails 0, so SaveFile writes no detail lines.
        ReDim myya.Details(0)
    End Sub

    ''' <summary>
    ''' Matches the upper bound 50 used when MyYagi.Elem is sized.
    ''' </summary>
    Public Const Maxels As Integer = 50
    ''' <summary>
    ''' Counts of the name tables: ETypeTypes holds 6 names (0 to 5) and EMaterialTypes holds 11 (0
    ''' to 10).
    ''' </summary>
    Public Const ETypeMax As Integer = 6
    Public Const EMaterialMax As Integer = 11
    Public Const minEsegs As Integer = 4
    Public Const maxEsegs As Integer = 56
    Public Const maxseg As Integer = 20000 'TL
    Public Const maxwires As Integer = 10000 'TL
    Public Const dBi2dBd As Single = 2.15
    Public Const PI As Double = 3.141592653589793
    ''' <summary>
    ''' With FREQ in MHz, SoL / FREQ gives the wavelength in metres.
    ''' </summary>
    Public Const SoL As Double = 299.792458
    ''' <summary>
    ''' Equals 4π × 10⁻⁷.
    ''' </summary>
    Public Const Mu As Double = 1.2566370614359173E-06
    Public Const maxitr As Integer = 200
    Public mydecimal, myminus, myseparator, myplus As String
    Public ETypeTypes(5), EMaterialTypes(10) As String
    ''' <summary>
    ''' Shared by SaveFile, LoadYagi and both unit converters, which read its FREQ.
    ''' </summary>
    Public MyYagi As New Yagi
    Public Loading As Boolean = False

    ''' <summary>
    ''' Reduces each tapered element to an equivalent uniform one. For element i (1 to NUMEL),
    ''' components k = 1 to NUMCOMPONENTS(i) run outward from the centre with lengths
    ''' COMPONENTLEN(i, k) and diameters COMPONENTDIA(i, k). The results ELENGT(i) and ELDIAM(i) are
    ''' the equivalent half-length and diameter in the same units; both callers pass inches. All
    ''' arrays are 1-based. Each element needs at least one component and positive lengths and
    ''' diameters, because the code divides by the summed length and takes logs of the diameters.
    ''' </summary>
    Public Sub EFFLEN(ByRef NUMEL As Integer, ByRef COMPONENTLEN(,) As Double, ByRef COMPONENTDIA(,) As Double, ByRef ELENGT() As Double, ByRef ELDIAM() As Double, ByRef NUMCOMPONENTS() As Integer)
        '  Effective length of element
        Dim i As Integer
        Dim COMPDIA(), COMPARR(), CUMLEN() As Double
        Dim COMPL, COMPSI, AM, AL, AH, BM, BH, BHH, AN, BN9, BN10, BL1, BHH1, BL2, BHH2, CA, CH, B, CAB, BSI, DIAFUN As Double
        Dim k As Integer
        ReDim COMPDIA(NUMEL), COMPARR(NUMEL), CUMLEN(Max(NUMEL, 10))
        ' code translated FROM 'efflen.BAS' an arbitrary element isn't central loaded with
        'specifie values of central loading
        'from effective length for uniform current and end charges Kraus 8.20P307
        For i = 1 To NUMEL
            ' Sums restart for every element; CUMLEN(0) = 0 anchors the running distance at the
            ' centre.
            COMPARR(i) = 0
            COMPSI = 0
            CUMLEN(0) = 0
            CUMLEN(i) = 0
            ELENGT(i) = 0
            For k = 1 To NUMCOMPONENTS(i)
                COMPARR(i) = COMPARR(i) + COMPONENTLEN(i, k)
                ' CUMLEN holds running distances from the element centre.
                ' CUMLEN(k) is the summed length of components 1..k, with CUMLEN(0) = 0, so at
                ' most 10 components per element fit.
                CUMLEN(k) = CUMLEN(k - 1) + COMPONENTLEN(i, k)
                ' COMPSI adds length × ln(radius), so COMPSI / COMPARR is the length-weighted mean
                ' log radius. Example: 10 in at 1 in diameter plus 10 in at 0.5 in gives (10 ln
                ' 0.5 + 10 ln 0.25) / 20 = ln 0.354, the log of the geometric-mean radius.
                COMPL = COMPONENTLEN(i, k) * Log(COMPONENTDIA(i, k) / 2)
                COMPSI = COMPSI + COMPL
            Next k
            For k = 1 To NUMCOMPONENTS(i)
                If k = 1 Then
                    ' Initialize variables for delta formula:
                    '  these appear twice in each cycle but are not cumulative;
                    '  ie, they must be cleared before starting a new component traversal
                    AN = 0 : AM = 0 : AH = 0
                    AL = 0 : BHH = 0 : BM = 0
                End If
                ' Each term weights how far the component's log radius sits from the mean by the
                ' change of sin(πx/L) across the component, where x is the distance from the
                ' centre and L the half-length; AL does the same with cosine. For an element of
                ' one diameter every weight is zero, so AH, AL, BM and BHH all stay 0.
                AN = 60 * (Log(COMPONENTDIA(i, k) / 2) - COMPSI / COMPARR(i)) * ((Sin(3.141593 * CUMLEN(k) / COMPARR(i))) - (Sin(3.141593 * CUMLEN(k - 1) / COMPARR(i))))
                AH = AH + AN
                AM = -60 * (Log(COMPONENTDIA(i, k) / 2) - COMPSI / COMPARR(i)) * ((Cos(3.141593 * CUMLEN(k) / COMPARR(i))) - (Cos(3.141593 * CUMLEN(k - 1) / COMPARR(i))))
                AL = AL + AM
                ' BN9 and BN10 use x·cos and x·sin at the component ends, scaled by 1/L, with the
                ' same log-radius weight.
                BN9 = 120 * (Log(COMPONENTDIA(i, k) / 2) - COMPSI / COMPARR(i)) * ((CUMLEN(k) * Cos(3.141593 * CUMLEN(k) / COMPARR(i))) - (CUMLEN(k - 1) * Cos(3.141593 * CUMLEN(k - 1) / COMPARR(i)))) / COMPARR(i)
                BM = BM + BN9
                BN10 = 120 * (Log(COMPONENTDIA(i, k) / 2) - COMPSI / COMPARR(i)) * ((CUMLEN(k) * Sin(3.141593 * CUMLEN(k) / COMPARR(i))) - (CUMLEN(k - 1) * Sin(3.141593 * CUMLEN(k - 1) / COMPARR(i)))) / COMPARR(i)
                BHH = BHH + BN10
            Next k
            ' calculate Kraus elength12 and eldiam
            CA = 0 : B = 0 : CAB = 0 : BH = 0 : BL1 = 0 : BHH1 = 0
            BHH2 = 0 : BL2 = 0 : BSI = 0 : DIAFUN = 0 : CH = 0
            CA = -21.13 + AL
            ' B is 120 × (ln(2L) − 1 − mean ln radius), the thickness term of a uniform element
            ' having the mean log radius.
            B = 120 * (Log(2 * COMPARR(i)) - 1 - COMPSI / COMPARR(i))
            CAB = (42.545 - AH) * (1 - CA / B)
            BH = B - 2 * CA - (1 - CA / B) * (56.93 + BM) - CAB / B * (76.39 + BHH)
            BL1 = 1 - 2 * CAB / (3.141593 * BH)
            BHH1 = 11802.85 / (4 * COMPARR(i))
            BHH2 = 42.545 * (1 + 21.13 / B)
            BL2 = 1 - 2 * (CAB - BHH2) / (3.141593 * BH)
            BSI = BH * BL2
            DIAFUN = BSI + 14.67 + 4253 / B + 68673 / Math.Pow(B, 2)
            'effective length of the element
            ELENGT(i) = COMPARR(i) / BL2
            ' Solving B's formula for diameter gives d = 4L·e^(−B/120 − 1). This line applies it
            ' with DIAFUN in place of B and the effective half-length as L, and 2.718282 stands
            ' for e.
            CH = 4 * ELENGT(i) * 2.718282 ^ (-DIAFUN / 120 - 1)
            ELDIAM(i) = CH
            ' With one component the four sums are 0 and CAB equals BHH2, so BL2 is 1 and the
            ' length is already unchanged. This override is what returns the diameter exactly as
            ' given.
            If NUMCOMPONENTS(i) = 1 Then
                ELENGT(i) = COMPONENTLEN(i, 1)
                ELDIAM(i) = COMPONENTDIA(i, 1)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Writes MyYagi to myfname as plain text, one value per line in a fixed order that a reader
    ''' must follow. The order is header, title, save date, source, comments, four result values,
    ''' element count, one line per element, frequency, efficiency, match data, last element type,
    ''' detail lines and an end marker. Non-integer values pass through C2D before writing.
    ''' </summary>
    Public Sub SaveFile(ByVal myfname As String)
        ' Uses file number 1 in Output mode, which replaces any existing file, so file number 1
        ' must not already be open.
        FileOpen(1, myfname, OpenMode.Output)
        Dim myline As String
        Dim i, k As Integer
        With MyYagi
            ' The save date is written into MyYagi itself, so it stays set after saving; "d" is
            ' the short date format of the current culture.
            .LASTSAV = Now.ToString("d")

            PrintLine(1, "MELRATRA YAGICAD 6.0 FILE")
            PrintLine(1, MyYagi.Title)
            PrintLine(1, MyYagi.LASTSAV)
            PrintLine(1, MyYagi.Source)
            PrintLine(1, MyYagi.Comments)
            PrintLine(1, C2D(MyYagi.GAINDB.ToString))
            PrintLine(1, C2D(MyYagi.FBRDB.ToString))
            PrintLine(1, C2D(MyYagi.REALZ.ToString))
            PrintLine(1, C2D(MyYagi.IMAGZ.ToString))

            ' Exactly Noel element lines follow this count.
            PrintLine(1, MyYagi.Noel.ToString)
            For i = 0 To MyYagi.Noel - 1
                ' Fields go in the order length, position, diameter, material, type, segments,
                ' drive, P1, P2, separated by six spaces, which is the form parsestringYC splits.
                myline = C2D(MyYagi.Elem(i).ELength.ToString) & "      " & C2D(MyYagi.Elem(i).EPosn.ToString) & "      " & C2D(MyYagi.Elem(i).EDiam.ToString) & "      " & _
                MyYagi.Elem(i).EMaterial.ToString & "      " & MyYagi.Elem(i).EType.ToString & "      " & MyYagi.Elem(i).ESegs.ToString & "      " & MyYagi.Elem(i).Edrv.ToString & "      " & _
                C2D(MyYagi.Elem(i).P1.ToString) & "      " & C2D(MyYagi.Elem(i).P2.ToString)
                PrintLine(1, myline)
            Next i
            PrintLine(1, C2D(MyYagi.FREQ.ToString))
            PrintLine(1, C2D(MyYagi.EFF.ToString))
            PrintLine(1, MyYagi.MATCHT)
            PrintLine(1, C2D(MyYagi.MLENGTH.ToString))
            PrintLine(1, C2D(MyYagi.MSPACE.ToString))
            PrintLine(1, C2D(MyYagi.MDIAM.ToString))
            PrintLine(1, C2D(MyYagi.MCAP.ToString))
            PrintLine(1, C2D(MyYagi.MCAP2.ToString))
            PrintLine(1, C2D(MyYagi.BOOMDIAM.ToString))
            PrintLine(1, C2D(MyYagi.BCF.ToString))
            PrintLine(1, C2D(MyYagi.ZREQ.ToString))
            PrintLine(1, C2D(MyYagi.SEFDIAM.ToString))
            PrintLine(1, C2D(MyYagi.ZO.ToString))
            PrintLine(1, C2D(MyYagi.AP12.ToString))
            PrintLine(1, MyYagi.LastEltype)
            ' Detail lines carry no count in the file, so the end marker is what closes them.
            For k = 0 To MyYagi.NumDetails - 1
                PrintLine(1, MyYagi.Details(k))
            Next
            PrintLine(1, "*****EOF*****")
        End With
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Splits a line into fields at runs of spaces and returns them in a 16-slot array. Slots past
    ''' the last field stay Nothing, and a 17th field would index past the end. It also separates
    ''' two numbers written with no space between them, when the first ends in an exponent of the
    ''' form E±dd and the second starts with a minus sign.
    ''' </summary>
    Public Function parsestringYC(ByRef instring As String) As String()
        Dim i, x, y As Integer
        Dim ws As Boolean = True
        Dim wstore As Integer = 0
        x = 0
        Dim linlen As Integer
        Dim instartofnumer As Boolean
        y = 0
        Dim linexts(15) As String
        instartofnumer = False
        linlen = Len(instring)
        ' i runs one past the last index so the final field is stored when i = linlen.
        For i = 0 To linlen 'for length 9 indexes are 0 to Len - 1
            ' ws is true between fields; wstore holds the start of the current field.
            If ws Then
                If i = linlen Then
                    'whitespace not found-empty
                ElseIf instring.Substring(i, 1) <> " " Then
                    wstore = i
                    ws = Not ws
                End If
            Else
                If i = linlen Then
                    x = linlen - wstore
                    linexts(y) = instring.Substring(wstore, x)
                Else
                    Select Case instring.Substring(i, 1)
                        Case " "
                            ws = Not ws
                            instartofnumer = False
                            x = i - wstore
                            linexts(y) = instring.Substring(wstore, x)
                            y = y + 1
                            Exit Select
                        ' Example: "1.0E+01-5" gives "1.0E+01" and "-5". At the E (i = 3) the
                        ' character at i + 4 is "-", so the field is cut to 7 characters and i
                        ' jumps to i + 3. The loop's step then lands on the "-", which opens the
                        ' next field because ws is now true. Only an uppercase E is checked.
                        Case "E"
                            If instartofnumer = True Then
                                ' At least five characters must remain from the E so that i + 4 is
                                ' inside the string.
                                If linlen - i > 4 Then
                                    If instring.Substring(i + 4, 1) = "-" Then
                                        ws = Not ws
                                        instartofnumer = False
                                        x = i + 4 - wstore
                                        i = i + 3
                                        linexts(y) = instring.Substring(wstore, x)
                                        y = y + 1
                                    End If
                                End If
                            End If
                        Case Else
                            ' Only digits after a field's first character set instartofnumer,
                            ' because the ws branch consumes the first character, so "1E+01-5" is
                            ' not split. The flag is cleared whenever a field ends at a space or
                            ' an exponent split.
                            If IsNumeric(instring.Substring(i, 1)) Then
                                instartofnumer = True
                            End If
                            Exit Select
                    End Select
                End If
            End If
        Next i
        Return linexts
    End Function
    ''' <summary>
    ''' Reads the next line of file number 1, passes it through D2C and converts it to Single
    ''' implicitly; a line that does not convert raises InvalidCastException.
    ''' </summary>
    Public Sub SInput(ByVal fnum As Integer, ByRef SingleIn As Single)
        Dim myline As String
        myline = LineInput(1)
        myline = D2C(myline)
        SingleIn = myline
    End Sub
    ''' <summary>
    ''' Reads one line of file number 1 holding two values separated by a comma. The line is split
    ''' before D2C, so the values cannot contain commas themselves, and a line with no comma fails
    ''' on mylinea(1).
    ''' </summary>
    Public Sub SSInput(ByVal fnum As Integer, ByRef SingleIn1 As Single, ByRef SingleIn2 As Single)
        Dim myline As String
        Dim mylinea(1) As String
        myline = LineInput(1)
        mylinea = myline.Split(",")
        SingleIn1 = D2C(mylinea(0))
        SingleIn2 = D2C(mylinea(1))
    End Sub
    ''' <summary>
    ''' Unit codes are 0 for metres, 1 for inches at 0.0254 m each, and 2 for wavelengths at
    ''' MyYagi.FREQ. Example at FREQ 144: 1 m gives 39.37 in, or 144 / 299.79 = 0.480 wavelength.
    ''' Any other code returns the value unchanged.
    ''' </summary>
    Public Function Metres2Other(ByVal valin As Single, ByVal Othertype As Integer) As Single
        'convert from metres to other type Length/Inches/dec lambda
        Dim convertibble As Single = valin
        Select Case Othertype
            Case 0
                convertibble = valin
            Case 1
                convertibble = valin / 0.0254
            Case 2
                convertibble = valin * MyYagi.FREQ / SoL
            Case Else
                convertibble = valin
        End Select
        Return convertibble
    End Function
    ''' <summary>
    ''' Inverse of Metres2Other with the same codes. Example at FREQ 144: 0.5 wavelength gives
    ''' 299.79 × 0.5 / 144 = 1.041 m. A FREQ of 0 makes code 2 give infinity, since the division is
    ''' in floating point.
    ''' </summary>
    Public Function Othertype2Metres(ByVal valin As Single, ByVal Othertype As Integer) As Single
        'convert from Other type ( metres/Inches/dec lambda) to Metres
        Dim convertibble As Single = valin
        Select Case Othertype
            Case 0
                convertibble = valin
            Case 1
                convertibble = valin * 0.0254
            Case 2
                convertibble = SoL * valin / MyYagi.FREQ
            Case Else
                convertibble = valin
        End Select
        Return convertibble
    End Function
    ''' <summary>
    ''' Counts the segments the whole design needs by summing over the first Noel elements according
    ''' to EType. Example: a type-0 element of 15 segments adds 15, a type-1 element of 10 adds 40,
    ''' and a type-3 element with P2 = 3 and 12 segments adds 36.
    ''' </summary>
    Public Function NumSegs(ByVal Yagin As Yagi) As Integer
        Dim TNSA, nsegs1 As Integer
        Dim SPINT As Double
        Dim i As Integer
        TNSA = 0
        SPINT = 0
        nsegs1 = 1
        For i = 0 To Yagin.Noel - 1
            Select Case Yagin.Elem(i).EType
                Case 0
                    TNSA = TNSA + Yagin.Elem(i).ESegs
                Case 1
                    TNSA = TNSA + (4 * Yagin.Elem(i).ESegs)
                Case 2, 4, 5
                    ' SPINT is the length of one segment along the element.
                    SPINT = Yagin.Elem(i).ELength / Yagin.Elem(i).ESegs
                    ' Assigning to Integer rounds to nearest, with ties to even. Example: ELength
                    ' 1.0, ESegs 20 and P1 0.12 give SPINT 0.05 and nsegs1 = 2.4, rounded to 2, so
                    ' the element adds 2×20 + 2×2 = 44.
                    nsegs1 = Yagin.Elem(i).P1 / SPINT
                    If nsegs1 < 1 Then nsegs1 = 1
                    TNSA = TNSA + (2 * Yagin.Elem(i).ESegs + 2 * nsegs1)
                Case 3
                    TNSA = TNSA + (CInt(Yagin.Elem(i).P2) * Yagin.Elem(i).ESegs)
                Case Else
                    TNSA = TNSA + Yagin.Elem(i).ESegs
            End Select
        Next i
        Return TNSA
    End Function

    ''' <summary>
    ''' Replaces MyAntenna's geometry with one uniform wire per element when the elements are built
    ''' from touching pieces. Wires are chained and grouped as in LoadYagi, and EFFLEN gives each
    ''' element an equivalent length and radius. The new wires are centred on X = 0 at the original
    ''' Y positions and height, and the type-5 loads and the source wire number are rebuilt to
    ''' match. The outcome is reported with MsgBox.
    ''' </summary>
    Public Sub ConvertToMonotaper()
        Dim NOEL1 As Integer

        Dim compcl(,), compcd(,), ELT2(), ELR2(), elposn() As Double
        Dim compno() As Integer
        Dim numels As Integer = 0
        Dim NOCOMPS As Integer = 10

        ReDim compcl(numels, NOCOMPS)
        ReDim compcd(numels, NOCOMPS)
        ReDim ELT2(numels)
        ReDim ELR2(numels)
        ReDim compno(numels)
        Dim driveel As Integer = 0
        NOEL1 = 0
        Dim loadsUnChanged, haveloads, XContinuety As Boolean
        Dim ALoad As Load
        Dim wiresOK As Boolean
        Dim height As Double = 0.0
        ReDim elposn(numels)
        XContinuety = False
        Dim pseudosegln As Double = 0.00001
        haveloads = False
        loadsUnChanged = False

        Dim i, j, st1, st2, swx, swz, n, nrows, seg As Integer
        ' Needs more than two wires and exactly one source.
        If MyAntenna.Geom.NoWires > 2 And MyAntenna.NumSources = 1 Then
            driveel = MyAntenna.Sources(0).WireNo
            wiresOK = False
            ' Every wire must have both ends at wire 0's height; the loop stops at the first wire
            ' that does not.
            height = MyAntenna.Geom.Wires(0).Z1
            For i = 0 To MyAntenna.Geom.NoWires - 1
                If MyAntenna.Geom.Wires(i).Z1 = height And MyAntenna.Geom.Wires(i).Z2 = height Then
                    wiresOK = True
                Else
                    wiresOK = False
                    Exit For
                End If
            Next
            ' xaw stays true only if every wire has Y1 = Y2, lying along X, and yaw only if every
            ' wire has X1 = X2, lying along Y.
            Dim yaw, xaw, Yagi2D As Boolean
            If wiresOK Then
                yaw = True
                xaw = True
                Yagi2D = False
                For i = 0 To MyAntenna.Geom.NoWires - 1
                    If MyAntenna.Geom.Wires(i).Y1 <> MyAntenna.Geom.Wires(i).Y2 Then
                        xaw = False
                    End If
                    If MyAntenna.Geom.Wires(i).X1 <> MyAntenna.Geom.Wires(i).X2 Then
                        yaw = False
                    End If
                Next
                'antenna either x or y only should be one not both (2D antenna sort of a kludge)
                If yaw = False And xaw = False Then
                    Yagi2D = False
                Else
                    Yagi2D = True
                End If
                If Yagi2D Then
                    ' Wires along Y are turned to lie along X by swapping coordinates, so the rest
                    ' of the code handles only X-directed wires. This swap and the end ordering
                    ' below change MyAntenna in place even if conversion is later refused.
                    If yaw Then
                        Dim temp2 As Double
                        For i = 0 To MyAntenna.Geom.NoWires - 1
                            temp2 = MyAntenna.Geom.Wires(i).Y1
                            MyAntenna.Geom.Wires(i).Y1 = MyAntenna.Geom.Wires(i).X1
                            MyAntenna.Geom.Wires(i).X1 = temp2
                            temp2 = MyAntenna.Geom.Wires(i).Y2
                            MyAntenna.Geom.Wires(i).Y2 = MyAntenna.Geom.Wires(i).X2
                            MyAntenna.Geom.Wires(i).X2 = temp2
                        Next
                    End If
                    ' Each wire is put in left-to-right order with X1 ≤ X2, which the end matching
                    ' and the chain walk depend on.
                    For i = 0 To MyAntenna.Geom.NoWires - 1
                        If MyAntenna.Geom.Wires(i).X2 < MyAntenna.Geom.Wires(i).X1 Then
                            Dim templ As Double
                            templ = MyAntenna.Geom.Wires(i).X2
                            MyAntenna.Geom.Wires(i).X2 = MyAntenna.Geom.Wires(i).X1
                            MyAntenna.Geom.Wires(i).X1 = templ
                        End If
                    Next
                    ' TBW(w, 1) is the 1-based number of a wire whose end meets wire w's start,
                    ' and TBW(w, 2) is one whose start meets w's end; 0 means a free end. Ends
                    ' match when the summed X and Y distance is below pseudosegln.
                    Dim TBW(,) As Integer
                    ReDim TBW(MyAntenna.Geom.NoWires, 2)
                    For swx = 0 To MyAntenna.Geom.NoWires - 1
                        TBW(swx, 1) = 0
                        TBW(swx, 2) = 0
                        For swz = 0 To MyAntenna.Geom.NoWires - 1
                            If swx <> swz Then
                                If Abs(MyAntenna.Geom.Wires(swx).X1 - MyAntenna.Geom.Wires(swz).X2) + Abs(MyAntenna.Geom.Wires(swx).Y1 - MyAntenna.Geom.Wires(swz).Y2) < pseudosegln Then
                                    TBW(swx, 1) = swz + 1
                                    XContinuety = True
                                End If
                                If Abs(MyAntenna.Geom.Wires(swx).X2 - MyAntenna.Geom.Wires(swz).X1) + Abs(MyAntenna.Geom.Wires(swx).Y2 - MyAntenna.Geom.Wires(swz).Y1) < pseudosegln Then
                                    TBW(swx, 2) = swz + 1
                                    XContinuety = True
                                End If
                            End If
                        Next
                    Next
                    ' Collects the distinct Y1 values, each of which is one element; ylevel has 31
                    ' slots, which limits the number of elements.
                    Dim element As Integer
                    Dim ylevel() As Double
                    element = 1
                    ReDim ylevel(30)
                    Dim Found As Boolean
                    Found = False
                    ylevel(0) = MyAntenna.Geom.Wires(0).Y1
                    For i = 1 To MyAntenna.Geom.NoWires - 1
                        Found = False
                        For j = 0 To element - 1
                            If ylevel(j) = MyAntenna.Geom.Wires(i).Y1 Then
                                Found = True
                                Exit For
                            End If
                        Next
                        If Not Found Then
                            ylevel(element) = MyAntenna.Geom.Wires(i).Y1
                            element = element + 1
                        End If
                    Next
                    numels = element
                    ReDim compcl(numels, NOCOMPS)
                    ReDim compcd(numels, NOCOMPS)
                    ReDim compno(numels)
                    ReDim elposn(numels)

                    ' Trimming before sorting keeps unused zero slots out of the sort;
                    ' elposn(1..numels) then holds the positions in ascending Y.
                    ReDim Preserve ylevel(element - 1)
                    Array.Sort(ylevel)
                    For i = 1 To element
                        elposn(i) = ylevel(i - 1)
                    Next

                    st1 = 0 : st2 = 0

                    For i = 0 To element - 1
                        For j = 0 To MyAntenna.Geom.NoWires - 1
                            ' st1 becomes the last wire at this level with a free start and st2
                            ' the last with a free end, so each level is treated as one chain.
                            ' Neither is reset between levels.
                            If MyAntenna.Geom.Wires(j).Y1 = ylevel(i) Then
                                If TBW(j, 1) = 0 Then
                                    st1 = j + 1
                                End If
                                If TBW(j, 2) = 0 Then
                                    st2 = j + 1
                                End If
                            End If
                        Next
                        ' Both free ends on the same wire means a single-wire element.
                        If st1 = st2 Then
                            ' Half of the wire length, in inches.
                            compcl(i + 1, 1) = Metre2Inch * Abs(MyAntenna.Geom.Wires(st1 - 1).X2 - MyAntenna.Geom.Wires(st2 - 1).X1) / 2
                            If st1 = driveel Then NOEL1 = i + 1

                            ' 78.74 is twice 39.37, which turns a radius in metres into a diameter
                            ' in inches.
                            compcd(i + 1, 1) = 78.74 * MyAntenna.Geom.Wires(st1 - 1).Rad
                            compno(i + 1) = 1
                        Else
                            Dim xarr() As Double
                            Dim xposn() As Integer
                            ' Room for chains of up to 20 wires; ceiling(20 / 2) = 10 components
                            ' fits NOCOMPS.
                            ReDim xarr(20)
                            ReDim xposn(20)

                            xarr(0) = MyAntenna.Geom.Wires(st1 - 1).X1
                            n = 0
                            nrows = 1
                            xposn(0) = st1
                            n = TBW(st1 - 1, 2)
                            ' Follows the end links from the free start until it reaches the free
                            ' end. xarr collects the left X of each wire, and the last wire's
                            ' right X closes the list, giving nrows + 1 boundaries for nrows
                            ' wires.
                            Do Until n = st2
                                xposn(nrows) = n
                                xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X1
                                nrows = nrows + 1
                                n = TBW(n - 1, 2)
                            Loop
                            xposn(nrows) = n
                            xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X1
                            nrows = nrows + 1
                            xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X2
                            For j = 0 To nrows - 1
                                ' NOEL1 becomes the 1-based element that holds the source wire.
                                If xposn(j) = driveel Then
                                    NOEL1 = i + 1
                                End If
                            Next

                            ' The chain is taken as symmetric about its middle, so only the outer
                            ' half is kept: compno = ceiling(nrows / 2) components, with component
                            ' 1 at the centre. With an odd count the centre piece spans both
                            ' halves, so its length is halved. Example: wires -3..-2, -2..2 and
                            ' 2..3 m give xarr -3, -2, 2, 3, compno 2, component 2 = 39.37 in and
                            ' component 1 = 78.74 in.
                            compno(i + 1) = Math.Ceiling(nrows / 2)

                            ' j walks from the left end inwards while seg counts down, and each
                            ' diameter comes from wire xposn(j).
                            For j = 0 To compno(i + 1) - 1
                                seg = compno(i + 1) - j
                                If seg = 1 And nrows Mod 2 = 1 Then
                                    compcl(i + 1, seg) = Metre2Inch * Abs(xarr(j + 1 - 1) - xarr(j + 1)) / 2
                                Else
                                    compcl(i + 1, seg) = Metre2Inch * Abs(xarr(j + 1 - 1) - xarr(j + 1))
                                End If
                                compcd(i + 1, seg) = 78.74 * MyAntenna.Geom.Wires(xposn(j) - 1).Rad
                            Next
                        End If
                    Next
                End If
            End If
        End If
        ' XContinuety is set only when some wires touch, so a geometry made only of separate wires
        ' is refused.
        If numels > 0 Then   ' translatable
            If XContinuety Then
                ReDim ELT2(numels), ELR2(numels)
                ' ELT2 and ELR2 receive each element's half-length and diameter in inches.
                EFFLEN(numels, compcl, compcd, ELT2, ELR2, compno)
                ' Only Ltype 5 loads are carried over, and ALoad is the last one found. If any has
                ' WireNo 0, a single load stays on wire 0. Otherwise the last load is copied onto
                ' every new wire 1..numels.
                For i = 1 To MyAntenna.NumLoads
                    If (MyAntenna.Loads(i - 1).Ltype = 5) Then
                        If (MyAntenna.Loads(i - 1).WireNo = 0) Then
                            loadsUnChanged = True
                        End If
                        ALoad = MyAntenna.Loads(i - 1) 'For non Tapered Antenna
                        haveloads = True
                    End If
                Next
                If haveloads Then
                    If loadsUnChanged Then
                        MyAntenna.NumLoads = 1
                        MyAntenna.Loads = New Load(1) {} 'For non Tapered Antenna
                        MyAntenna.Loads(0) = ALoad
                        MyAntenna.Loads(0).WireNo = 0
                    Else
                        MyAntenna.NumLoads = numels
                        ' New Load(numels) has numels + 1 entries; NumLoads limits which ones are
                        ' used.
                        MyAntenna.Loads = New Load(numels) {} 'For non Tapered Antenna
                        For i = 1 To numels
                            MyAntenna.Loads(i - 1) = ALoad
                            MyAntenna.Loads(i - 1).WireNo = i
                        Next
                    End If
                Else
                    MyAntenna.NumLoads = 0
                    MyAntenna.Loads = New Load(1) {} 'For non Tapered Antenna
                End If
                ' Wire j + 1 is the element at elposn(j + 1), so NOEL1 is also the new wire number
                ' of the driven element.
                MyAntenna.Geom.NoWires = numels
                MyAntenna.Sources(0).WireNo = NOEL1
                MyAntenna.Geom.Wires = New Wire(numels) {}
                For j = 0 To numels - 1
                    ' ELT2 is a half-length, so the wire runs from −ELT2 to +ELT2 in metres,
                    ' centred on X = 0.
                    MyAntenna.Geom.Wires(j).X1 = -ELT2(j + 1) / Metre2Inch
                    MyAntenna.Geom.Wires(j).X2 = ELT2(j + 1) / Metre2Inch
                    MyAntenna.Geom.Wires(j).Y1 = elposn(j + 1)
                    MyAntenna.Geom.Wires(j).Y2 = elposn(j + 1)
                    MyAntenna.Geom.Wires(j).Z1 = height
                    MyAntenna.Geom.Wires(j).Z2 = height
                    ' Converts the diameter in inches back to a radius in metres.
                    MyAntenna.Geom.Wires(j).Rad = ELR2(j + 1) / 78.74
                    MyAntenna.Geom.Wires(j).Ntag = j + 1
                    MyAntenna.Geom.Wires(j).Nsegs = 21
                Next
                autoseg(MyAntenna.Geom.Wires, MyAntenna.Geom.NoWires, MyAntenna.FrequencyM, False, 40)
                MyAntenna.Geom.NoSegments = totalsegs()
                MsgBox("New Antenna has " & numels.ToString("##0 Wires"))
            Else
                MsgBox("Not suitable for conversion")
            End If
        Else
            MsgBox("Not suitable for conversion")
        End If

    End Sub
    ''' <summary>
    ''' Fills MyYagi from MyAntenna and returns True, or shows a message and returns False when the
    ''' geometry cannot be expressed as a Yagi. It accepts two or more wires and one source, all at
    ''' one height along one axis, and chains and groups the wires by Y as ConvertToMonotaper does.
    ''' Joined chains are reduced with EFFLEN; otherwise each single wire is used as it is. Each
    ''' element's segment count is the chain's total, and its material comes from the type-5 load on
    ''' the chain's first wire.
    ''' </summary>
    Public Function LoadYagi() As Boolean

        Dim NOEL1 As Integer

        Dim compcl(,), compcd(,), ELT2(), ELR2(), elposn() As Double
        Dim materialarray(), compno(), massegs() As Integer
        Dim numels As Integer = 0
        Dim NOCOMPS As Integer = 10
        ReDim compcl(numels, NOCOMPS)
        ReDim compcd(numels, NOCOMPS)
        ReDim ELT2(numels)
        ReDim ELR2(numels)
        ReDim materialarray(numels)
        ReDim compno(numels)
        Dim driveel As Integer = 0
        NOEL1 = 0
        Dim wiresOK, XContinuety As Boolean
        Dim height As Double = 0.0
        ReDim elposn(numels)
        ReDim massegs(numels)
        XContinuety = False
        Dim pseudosegln As Double = 0.00001
        Dim i, j, st1, st2, swx, swz, n, nrows, seg As Integer

        If MyAntenna.Geom.NoWires > 1 And MyAntenna.NumSources = 1 Then
            driveel = MyAntenna.Sources(0).WireNo
            wiresOK = False
            height = MyAntenna.Geom.Wires(0).Z1
            For i = 0 To MyAntenna.Geom.NoWires - 1
                If MyAntenna.Geom.Wires(i).Z1 = height And MyAntenna.Geom.Wires(i).Z2 = height Then
                    wiresOK = True
                Else
                    wiresOK = False
                    Exit For
                End If
            Next
            Dim yaw, xaw, Yagi2D As Boolean
            If wiresOK Then
                yaw = True
                xaw = True
                Yagi2D = False
                For i = 0 To MyAntenna.Geom.NoWires - 1
                    If MyAntenna.Geom.Wires(i).Y1 <> MyAntenna.Geom.Wires(i).Y2 Then
                        xaw = False
                    End If
                    If MyAntenna.Geom.Wires(i).X1 <> MyAntenna.Geom.Wires(i).X2 Then
                        yaw = False
                    End If
                Next
                'antenna either x or y only should be one not both (2D antenna sort of a kludge)
                If yaw = False And xaw = False Then
                    Yagi2D = False
                Else
                    Yagi2D = True
                End If
                If Yagi2D Then
                    If yaw Then
                        Dim temp2 As Double
                        For i = 0 To MyAntenna.Geom.NoWires - 1
                            temp2 = MyAntenna.Geom.Wires(i).Y1
                            MyAntenna.Geom.Wires(i).Y1 = MyAntenna.Geom.Wires(i).X1
                            MyAntenna.Geom.Wires(i).X1 = temp2
                            temp2 = MyAntenna.Geom.Wires(i).Y2
                            MyAntenna.Geom.Wires(i).Y2 = MyAntenna.Geom.Wires(i).X2
                            MyAntenna.Geom.Wires(i).X2 = temp2
                        Next
                    End If
                    For i = 0 To MyAntenna.Geom.NoWires - 1
                        If MyAntenna.Geom.Wires(i).X2 < MyAntenna.Geom.Wires(i).X1 Then
                            Dim templ As Double
                            templ = MyAntenna.Geom.Wires(i).X2
                            MyAntenna.Geom.Wires(i).X2 = MyAntenna.Geom.Wires(i).X1
                            MyAntenna.Geom.Wires(i).X1 = templ
                        End If
                    Next
                    Dim TBW(,) As Integer
                    ReDim TBW(MyAntenna.Geom.NoWires, 2)
                    For swx = 0 To MyAntenna.Geom.NoWires - 1
                        TBW(swx, 1) = 0
                        TBW(swx, 2) = 0
                        For swz = 0 To MyAntenna.Geom.NoWires - 1
                            If swx <> swz Then
                                If Abs(MyAntenna.Geom.Wires(swx).X1 - MyAntenna.Geom.Wires(swz).X2) + Abs(MyAntenna.Geom.Wires(swx).Y1 - MyAntenna.Geom.Wires(swz).Y2) < pseudosegln Then
                                    TBW(swx, 1) = swz + 1
                                    XContinuety = True
                                End If
                                If Abs(MyAntenna.Geom.Wires(swx).X2 - MyAntenna.Geom.Wires(swz).X1) + Abs(MyAntenna.Geom.Wires(swx).Y2 - MyAntenna.Geom.Wires(swz).Y1) < pseudosegln Then
                                    TBW(swx, 2) = swz + 1
                                    XContinuety = True
                                End If
                            End If
                        Next
                    Next
                    Dim element As Integer
                    Dim ylevel() As Double
                    element = 1
                    ReDim ylevel(30)
                    Dim Found As Boolean
                    Found = False
                    ylevel(0) = MyAntenna.Geom.Wires(0).Y1
                    For i = 1 To MyAntenna.Geom.NoWires - 1
                        Found = False
                        For j = 0 To element - 1
                            If ylevel(j) = MyAntenna.Geom.Wires(i).Y1 Then
                                Found = True
                                Exit For
                            End If
                        Next
                        If Not Found Then
                            ylevel(element) = MyAntenna.Geom.Wires(i).Y1
                            element = element + 1
                        End If
                    Next
                    numels = element
                    ReDim compcl(numels, NOCOMPS)
                    ReDim compcd(numels, NOCOMPS)
                    ReDim compno(numels)
                    ReDim elposn(numels)
                    ReDim massegs(numels)
                    ReDim materialarray(numels)
                    ReDim Preserve ylevel(element - 1)
                    Array.Sort(ylevel)
                    For i = 1 To element
                        elposn(i) = ylevel(i - 1)
                    Next

                    st1 = 0 : st2 = 0

                    LoadYagi = True
                    For i = 0 To element - 1
                        For j = 0 To MyAntenna.Geom.NoWires - 1
                            If MyAntenna.Geom.Wires(j).Y1 = ylevel(i) Then
                                If TBW(j, 1) = 0 Then
                                    st1 = j + 1
                                End If
                                If TBW(j, 2) = 0 Then
                                    st2 = j + 1
                                End If
                            End If
                        Next
                        If st1 = st2 Then
                            compcl(i + 1, 1) = Metre2Inch * Abs(MyAntenna.Geom.Wires(st1 - 1).X2 - MyAntenna.Geom.Wires(st2 - 1).X1) / 2
                            compcd(i + 1, 1) = 78.74 * MyAntenna.Geom.Wires(st1 - 1).Rad
                            compno(i + 1) = 1
                            If st1 = driveel Then NOEL1 = i + 1
                            ' Segment count and material come from this single wire.
                            massegs(i + 1) = MyAntenna.Geom.Wires(st1 - 1).Nsegs
                            ' The conductivity found for wire st1 is mapped to an EMaterialTypes
                            ' index.
                            materialarray(i + 1) = Cond2YCMedia(Wire2Cond(st1))
                        Else
                            XContinuety = True
                            Dim xarr() As Double
                            Dim xposn() As Integer
                            ReDim xarr(20)
                            ReDim xposn(20)

                            xarr(0) = MyAntenna.Geom.Wires(st1 - 1).X1
                            n = 0
                            nrows = 1
                            xposn(0) = st1
                            massegs(i + 1) = MyAntenna.Geom.Wires(st1 - 1).Nsegs
                            materialarray(i + 1) = Cond2YCMedia(Wire2Cond(st1))
                            n = TBW(st1 - 1, 2)
                            Do Until n = st2
                                xposn(nrows) = n
                                xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X1
                                ' Segments of every wire in the chain add up, so the element keeps
                                ' the whole chain's count. Example: three wires of 21 give 63,
                                ' later capped at 55.
                                massegs(i + 1) += MyAntenna.Geom.Wires(n - 1).Nsegs
                                nrows = nrows + 1
                                n = TBW(n - 1, 2)
                            Loop
                            xposn(nrows) = n
                            xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X1
                            massegs(i + 1) += MyAntenna.Geom.Wires(n - 1).Nsegs

                            nrows = nrows + 1
                            xarr(nrows) = MyAntenna.Geom.Wires(n - 1).X2
                            For j = 0 To nrows - 1
                                If xposn(j) = driveel Then
                                    NOEL1 = i + 1
                                End If
                            Next

                            compno(i + 1) = Math.Ceiling(nrows / 2)

                            For j = 0 To compno(i + 1) - 1
                                seg = compno(i + 1) - j
                                If seg = 1 And nrows Mod 2 = 1 Then
                                    compcl(i + 1, seg) = Metre2Inch * Abs(xarr(j + 1 - 1) - xarr(j + 1)) / 2
                                Else
                                    compcl(i + 1, seg) = Metre2Inch * Abs(xarr(j + 1 - 1) - xarr(j + 1))
                                End If

                                compcd(i + 1, seg) = 78.74 * MyAntenna.Geom.Wires(xposn(j) - 1).Rad
                            Next
                        End If
                    Next
                End If
            End If
        End If
        ' numels stays 0 whenever any check above fails, which leads to the False branch.
        If numels > 0 Then   ' translatable
            MyYagi.Noel = numels
            MyYagi.FREQ = MyAntenna.FrequencyM
            ' Elem gets numels + 1 slots, and only 0 to numels − 1 are filled.
            ReDim MyYagi.Elem(numels)
            Dim hf As Double
            ' Positions are made relative to the smallest Y, the rearmost element, so that element
            ' sits at EPosn 0.
            hf = elposn(1)
            For i = 1 To numels
                elposn(i) = elposn(i) - hf
            Next

            If XContinuety Then
                ReDim ELT2(numels), ELR2(numels)
                EFFLEN(numels, compcl, compcd, ELT2, ELR2, compno)
                For j = 0 To numels - 1
                    With MyYagi.Elem(j)
                        ' Doubling the half-length gives the full length, and dividing inches by
                        ' Metre2Inch gives metres; ELR2 is already a diameter.
                        .ELength = CSng(2 * ELT2(j + 1) / Metre2Inch)
                        .EPosn = elposn(j + 1)
                        .EDiam = CSng(ELR2(j + 1) / Metre2Inch)
                        .EType = 0
                        .EMaterial = materialarray(j + 1)
                        .ESegs = massegs(j + 1)
                        If (.ESegs > 55) Then
                            .ESegs = 55
                        End If
                        .Edrv = 0
                        .P1 = 0
                        .P2 = 0
                    End With
                Next j
                ' NOEL1 is the 1-based element of the driven wire, found level by level.
                MyYagi.Elem(NOEL1 - 1).Edrv = 1
                MsgBox("Geometry converted to monotaper before saving with " & numels.ToString("##0 Wires"))
            Else
                ' Without any joints every element is one wire, so component 1 already holds its
                ' half-length and diameter.
                For j = 0 To numels - 1
                    With MyYagi.Elem(j)
                        .ELength = 2 * compcl(j + 1, 1) / Metre2Inch
                        .EPosn = elposn(j + 1)
                        .EDiam = compcd(j + 1, 1) / Metre2Inch
                        .EType = 0
                        .EMaterial = materialarray(j + 1)
                        .ESegs = massegs(j + 1)
                        If (.ESegs > 55) Then
                            .ESegs = 55
                        End If
                        .Edrv = 0
                        .P1 = 0
                        .P2 = 0
                    End With
                Next j
                MyYagi.Elem(NOEL1 - 1).Edrv = 1
            End If
            ' must set the Antenna total number of segments for Version 6.0 Yagi
            MyYagi.TotNumSegs = NumSegs(MyYagi)
            MyYagi.Title = MyAntenna.Comments(0)
            If MyAntenna.NumComments > 0 Then
                MyYagi.Comments = MyAntenna.Comments(1)
            End If
            ' With more than one comment the text moves to Details, which receives Comments(0) to
            ' Comments(NumComments − 1), including the title line.
            If MyAntenna.NumComments > 1 Then
                MyYagi.Comments = "See Tools - Details"
                MyYagi.NumDetails = MyAntenna.NumComments
                ReDim MyYagi.Details(MyYagi.NumDetails)
                For i = 0 To MyYagi.NumDetails - 1
                    MyYagi.Details(i) = MyAntenna.Comments(i)
                Next
            End If
            LoadYagi = True
        Else
            LoadYagi = False
            MsgBox("Data Not suitable for conversion/YagiCAD")
        End If

    End Function
    ''' <summary>
    ''' Returns the Resistance value of the last type-5 load that names wire wno, or names wire 0
    ''' and so covers every wire. The result is 0 when no load matches, and callers read it as a
    ''' conductivity.
    ''' </summary>
    Private Function Wire2Cond(ByVal wno As Integer) As Double
        Dim retstat As Double = 0
        For i = 0 To MyAntenna.NumLoads - 1
            If (MyAntenna.Loads(i).Ltype = 5) Then
                If (MyAntenna.Loads(i).WireNo = 0 Or MyAntenna.Loads(i).WireNo = wno) Then
                    retstat = MyAntenna.Loads(i).Resistance
                End If
            End If
        Next
        Return retstat
    End Function
    ''' <summary>
    ''' Maps a conductivity to an EMaterialTypes index. Each band runs from 95% to 105% of a central
    ''' value, for example 35815000 to 39585000 around 37700000. Zero, or a value in no band, gives
    ''' 0.
    ''' </summary>
    Private Function Cond2YCMedia(ByVal cond As Double) As Integer
        Dim retstat As Integer = 0
        If cond = 0 Then
            retstat = 0
        Else
            Select Case cond

                Case 55101212.2 To 60901339.8   'Copper
                    retstat = 1
                Case 35815000 To 39585000
                    retstat = 2
                Case 14820000 To 16380000
                    retstat = 3
                Case 9785000 To 10815000
                    retstat = 4
                Case 1045000 To 1155000
                    retstat = 5
                Case 29260000 To 32340000
                    retstat = 6
                Case 23655000 To 26145000
                    retstat = 7
                Case 1320500 To 1459500
                    retstat = 8
                Case 8635500 To 9544500
                    retstat = 9
                ' This band overlaps band 1 between 59755000 and 60901339.8. Select Case takes the
                ' first match, so 60000000 returns 1.
                Case 59755000 To 66045000
                    retstat = 10
                Case Else
                    retstat = 0
            End Select
        End If
        Return retstat
    End Function
End Module
