Imports System.Math
Imports System.Numerics

''' <summary>
''' Reads the binary project file in fixed 170-byte records. Record 1 holds the general settings;
''' records 2 onward each hold the nth wire, source, load and ground medium side by side.
''' </summary>
Module EZfiles
    'this module is intended to read EZnec files
    '------------------------------------------------------------------------------
    'when reading and writing to binary files the following record structures are used
    Public Structure EzRT1
        ''' <summary>
        ''' Field order and the VBFixedString lengths set the byte offsets FileGet reads, so fields
        ''' must not be reordered, retyped or resized.
        ''' </summary>
        Public OldMaxMWSL As Short
        Public NM As Short
        <VBFixedString(1)> Public BdryType As String
        Public FMHz As Single
        <VBFixedString(1)> Public OldPType As String
        Public PAngle As Single
        Public PStep As Single
        <VBFixedString(30)> Public Title As String
        Public OldNW As Short
        Public NSrc As Short
        Public NL As Short
        <VBFixedString(1)> Public Gtype As String
        Public NR As Short
        Public RDia As Single
        Public RDiaGa As Short
        Public Ck As Short
        <VBFixedString(1)> Public Units As String
        <VBFixedString(1)> Public PRange As String
        <VBFixedString(1)> Public OldPPol As String
        Public ORdb As Single
        Public PStart As Single
        Public PEnd As Single
        <VBFixedString(1)> Public OldLType As String
        Public GWDist As Single
        Public GWZ As Single
        <VBFixedString(1)> Public LNetType As String
        Public AnalRes As Single
        Public RefdB As Single
        Public WRho As Single
        Public WMu As Single
        Public NP As Short
        Public ArrayFiles As Short
        Public SWRZ0 As Single
        Public VerCode As Short
        <VBFixedString(1)> Public DiaUnits As String
        <VBFixedString(1)> Public LType As String
        Public PPol As Short
        Public NT As Short
        <VBFixedString(1)> Public PType As String
        <VBFixedString(1)> Public GAnal As String
        Public MaxMWSL As Integer
        Public NW As Integer
        Public dBSum As Single
        Public PStep3D As Single
        Public MiscFlags As Integer
        Public PgmVerCode As Integer
        Public a2DLinRange As Single ' the display scaling for a two parameter graphs (db units)
        Public NX As Short      'second frequency variable number of frequencies
        Public NN As Short      'user implemented far fields
        Public NLNet As Short   'number of networks
        Public NVirt As Short   'number of virtual ground radials
        Public Reserved1 As Short
        <VBFixedString(1)> Public HAGndType As String
        <VBFixedString(7)> Public Reserved2 As String  'total should be 192 characters
        'high accuracy interim solution factors need to be stored with the project file and saved here
    End Structure

    ''' <summary>
    ''' One record carries the same-index wire, source, load and medium data at once. Field order
    ''' fixes the byte layout read by FileGet.
    ''' </summary>
    Public Structure EzRT2     'ending location of RT2 is 1469
        Public MSigma As Single
        Public MEps As Single
        Public MCoord As Single
        Public MHt As Single
        ''' <summary>
        ''' The nested structures below are read inline in field order, so their layout is part of
        ''' this record's layout.
        ''' </summary>
        Public WEnd1 As ezCoords
        Public WEnd2 As ezCoords
        Public WireDia As Single
        Public WDiaGa As Short  'not used in EZ
        Public WSegs As Short
        Public SWNr As Short
        Public SWPct As Single
        Public SMP As ezMP
        <VBFixedString(1)> Public SType As String
        Public LWNr As Short
        Public LWPct As Single
        Public LZ As ezRI
        Public LNum As ezcoeffs   'new
        Public LDen As ezcoeffs   'new
        Public TLWNr1 As Short
        Public TLWPct1 As Single
        Public TLWNr2 As Short
        Public TLWPct2 As Single
        Public TLZ0 As Single
        Public TLLen As Single   'length in meters
        Public TLVF As Single
        <VBFixedString(1)> Public LConn As String
        <VBFixedString(1)> Public strRLCType As String
        Public sngR As Single
        Public sngL As Single
        Public sngC As Single
        Public sngRFrqMHz As Single
        <VBFixedString(3)> Public Reserved As String
    End Structure

    Public Structure EzRT3 'not really read or implemented
        <VBFixedString(1)> Public NFType As String  'type of near field Obs. points
        <VBFixedString(1)> Public NFCoordType As String
        Public NF1Start As Single  'field point start location
        Public NF1Stop As Single  'field point stop location
        Public NF1Step As Single  'field point step size
        Public NF2Start As Single  'same values for second point
        Public NF2Stop As Single
        Public NF2Step As Single
        Public NF3Start As Single  'only on for a z=constant case
        Public NF3Stop As Single
        Public NF3Step As Single
        <VBFixedString(132)> Public Reserved As String
        'record type 4 not used
    End Structure

    Public Structure EzRT4
        <VBFixedString(170)> Public Reserved As String
    End Structure

    'should be identical to structure ezCoords in com project with doubles //public variables
    Public Structure ezCoords
        Public X As Single
        Public Y As Single
        Public Z As Single
    End Structure
    'end public variables

    'should be identical to structure ezMP in com project with Singles
    Public Structure ezMP
        Public M As Single
        Public Pdeg As Single
    End Structure

    'this next structure holds a complex number in single precision
    'should be identical to structure ezRI in com project
    Public Structure ezRI
        Public R As Single
        Public I As Single
    End Structure


    'this structure is identical to teh Scoeff struture in the ntFiles module
    Public Structure ezcoeffs
        Public S0 As Single
        Public S1 As Single
        Public S2 As Single
        Public S3 As Single
        Public S4 As Single
        Public S5 As Single
    End Structure

    'declarations

    Public EZRec1 As New EzRT1  'record type 1 for an ez file
    ''' <summary>
    ''' Index 0 is left empty; EZRec2(k) holds file record k + 1.
    ''' </summary>
    Public EZRec2() As EzRT2   'record based variable
    '---------------------------------------------------------------
    Public Function LoadEZ(ByRef myfile As String) As Boolean
        'returns true on success false otherwise
        'the .ez file will be loaded from disk and the necessary structures
        'in the working area will be filled with data
        Dim TotalFileLen As Long, NumRecs As Integer, NR2Key As Integer, I As Integer, _
            FMulti As Single, RTLen As Integer, L As Integer, _
              NewNumWires As Integer, K As Integer, J As Integer, _
                  M As Integer, NewCntrLoadNum As Integer
        Dim newwire As Wire, newsource As Source

        RTLen = Len(EZRec1)

        FMulti = 0.0F
        NewCntrLoadNum = 0
        NewNumWires = 0

        Try
            TotalFileLen = FileLen(myfile)
            NumRecs = Convert.ToInt32(TotalFileLen \ RTLen)
            ' With record length 170, record n is read from byte offset (n - 1) * 170.
            FileOpen(1, myfile, OpenMode.Random, , , 170)
            'RTLen used to get the size of each record
            FileGet(1, EZRec1, 1) 'get record type 1 (general Variables) always in #1 //latest NEC
            ' A file whose Ck is not 1304 is rejected before MyAntenna is touched.
            If EZRec1.Ck <> 1304 Then
                FileClose(1)
                Throw New Exception("EZnec file CK digits not correct")
            End If

            'set up the number of type 2 records\
            NR2Key = EZRec1.OldNW
            ' One type 2 record serves every kind of item, so the number of records is the largest
            ' count. Example: 4 wires, 1 source, 2 loads gives 4 records, file records 2 to 5.
            If EZRec1.NM > NR2Key Then NR2Key = EZRec1.NM
            If EZRec1.NSrc > NR2Key Then NR2Key = EZRec1.NSrc
            If EZRec1.NL > NR2Key Then NR2Key = EZRec1.NL
            If EZRec1.NT > NR2Key Then NR2Key = EZRec1.NT
            If EZRec1.NW > NR2Key Then NR2Key = EZRec1.NW
            ' This gives slots 0 to NR2Key. Slot 0 stays unused so that item k sits at index k.
            ReDim EZRec2(NR2Key) 'NR is also an index into the wires although sources and loads will always be in the wire array 'index from 0 to NR
            RTLen = Len(EZRec2(0))
            ' FileGet fills a ValueType, so the record is read into this boxed copy. Each
            ' assignment below copies it back out into its own array slot.
            Dim Dyn As ValueType = EZRec2(0)
            ' Starts at 2 because record 1 is the general record.
            For I = 2 To NR2Key + 1
                FileGet(1, Dyn, I) 'get the records 2 NR starting at 2
                EZRec2(I - 1) = Dyn
            Next I

            ' Everything needed is now in memory; the steps below do no file access.
            FileClose(1)
            'now transfer the data to the internal file structure
            With MyAntenna
                'comment
                .NumComments = 1 'always only one for re read file
                ' Two slots are allocated but only index 0 is filled.
                ReDim .Comments(1) '1 is correct for the start of arrays
                .Comments(0) = EZRec1.Title

                'geometry
                If EZRec1.OldNW > EZRec1.NW Then
                    NewNumWires = EZRec1.OldNW
                Else
                    NewNumWires = EZRec1.NW
                End If
                .Geom.NoWires = NewNumWires
                ' Wires are stored from index 0 while their tags run from 1.
                ReDim .Geom.Wires(.Geom.NoWires)
                For K = 1 To .Geom.NoWires
                    With newwire
                        .Ntag = K
                        .Nsegs = EZRec2(K).WSegs
                        .X1 = EZRec2(K).WEnd1.X
                        .Y1 = EZRec2(K).WEnd1.Y
                        .Z1 = EZRec2(K).WEnd1.Z
                        .X2 = EZRec2(K).WEnd2.X
                        .Y2 = EZRec2(K).WEnd2.Y
                        .Z2 = EZRec2(K).WEnd2.Z
                        ' The file stores a diameter; the model uses the radius.
                        .Rad = EZRec2(K).WireDia / 2
                    End With
                    .Geom.Wires(K - 1) = newwire 'and the antenna array
                Next K

                .Geom.NoSegments = totalsegs()

                'sources
                .NumSources = EZRec1.NSrc
                ReDim .Sources(.NumSources)
                ' With no sources the loop is skipped and the array keeps one empty slot.
                For J = 1 To .NumSources
                    newsource.WireNo = EZRec2(J).SWNr
                    newsource.PPosn = EZRec2(J).SWPct
                    newsource.Magn = EZRec2(J).SMP.M
                    newsource.Phase = EZRec2(J).SMP.Pdeg
                    .Sources(J - 1) = newsource

                Next
                'now the loads one(or more) radial wire load for each wire and the general loads
                'radial wires have to be interpreted
                If EZRec1.WRho = 0.0F Then
                    FMulti = 0.0F
                    NewCntrLoadNum = 0
                    .NumLoads = EZRec1.NL
                Else
                    FMulti = 1 / EZRec1.WRho
                    ' The file loads are shifted past the per-wire loads by this offset.
                    NewCntrLoadNum = NewNumWires
                    .NumLoads = EZRec1.NL + NewNumWires
                End If

                'initialize the array
                ReDim .Loads(.NumLoads)
                'first add wire loads due to radial wire resistance
                If FMulti <> 0.0F Then
                    For J = 0 To NewNumWires - 1
                        ' Wire numbers are 1-based, matching the Ntag values set above.
                        .Loads(J).WireNo = J + 1
                        .Loads(J).PPosn = 0 ' %
                        .Loads(J).Ltype = 5 ' RCL
                        .Loads(J).Resistance = FMulti
                        .Loads(J).Reactance = 0 'Long
                        .Loads(J).Inductance = 0 'Short
                        .Loads(J).Capacitance = 0
                        .Loads(J).SOrder = 0 'uses simple rcl load
                        .Loads(J).Comment = ""
                    Next
                End If

                If EZRec1.NL <> 0 Then
                    For L = 0 To EZRec1.NL - 1
                        ' When WRho is zero the offset is 0 and file loads start at index 0.
                        M = L + NewCntrLoadNum 'index to actual load
                        .Loads(M).WireNo = EZRec2(L + 1).LWNr
                        .Loads(M).PPosn = EZRec2(L + 1).LWPct
                        'EZRC1.NL is the nunber of records to follow
                        Select Case EZRec1.LType
                            Case "Z"
                                .Loads(M).Ltype = 4  'Z load 
                                .Loads(M).Resistance = EZRec2(L + 1).LZ.R
                                .Loads(M).Reactance = EZRec2(L + 1).LZ.I
                            Case "R"
                                .Loads(M).Resistance = EZRec2(L + 1).sngR
                                .Loads(M).Inductance = EZRec2(L + 1).sngL
                                .Loads(M).Capacitance = EZRec2(L + 1).sngC
                                ' The R, L and C values are copied before the type is known; an
                                ' unrecognised code leaves Ltype as it was.
                                Select Case EZRec2(L + 1).strRLCType
                                    Case "S"
                                        .Loads(M).Ltype = 0  'RLC load
                                    Case "P"
                                        .Loads(M).Ltype = 1  'rlc ||
                                    Case "T"
                                        ' A trap is stored as a parallel RLC. Its resonant
                                        ' frequency is kept only as text, for example 14.2 gives
                                        ' "Trap freq. is 14.200".
                                        .Loads(M).Ltype = 1  'rlc || plus trap
                                        .Loads(M).Comment = "Trap freq. is " _
                                          & EZRec2(L + 1).sngRFrqMHz.ToString("###0.000")
                                End Select

                            Case "L"
                                .Loads(M).Ltype = -2 'for null load
                                .Loads(M).SOrder = 5  'S5 is the highest power
                                ' Six entries, 0 to 5, one for each power from S0 to S5.
                                ReDim .Loads(M).SCoeffs(5)
                                .Loads(M).SCoeffs(0).Numerator = EZRec2(L + 1).LNum.S0
                                .Loads(M).SCoeffs(1).Numerator = EZRec2(L + 1).LNum.S1
                                .Loads(M).SCoeffs(2).Numerator = EZRec2(L + 1).LNum.S2
                                .Loads(M).SCoeffs(3).Numerator = EZRec2(L + 1).LNum.S3
                                .Loads(M).SCoeffs(4).Numerator = EZRec2(L + 1).LNum.S4
                                .Loads(M).SCoeffs(5).Numerator = EZRec2(L + 1).LNum.S5
                                '-------
                                .Loads(M).SCoeffs(0).Denominator = EZRec2(L + 1).LDen.S0
                                .Loads(M).SCoeffs(1).Denominator = EZRec2(L + 1).LDen.S1
                                .Loads(M).SCoeffs(2).Denominator = EZRec2(L + 1).LDen.S2
                                .Loads(M).SCoeffs(3).Denominator = EZRec2(L + 1).LDen.S3
                                .Loads(M).SCoeffs(4).Denominator = EZRec2(L + 1).LDen.S4
                                .Loads(M).SCoeffs(5).Denominator = EZRec2(L + 1).LDen.S5

                            ' Files that leave LType unmatched are read by OldLType instead;
                            ' there, "S" means the same coefficient form as "L".
                            Case Else 'this is stuff from earlier versions of ez
                                Select Case EZRec1.OldLType
                                    Case "Z"
                                        .Loads(M).Ltype = 4  'Z load 
                                        .Loads(M).Resistance = EZRec2(L + 1).LZ.R
                                        .Loads(M).Reactance = EZRec2(L + 1).LZ.I
                                    Case "S"
                                        .Loads(M).Ltype = -2 'for null load
                                        .Loads(M).SOrder = 5  'S5 is the highest power
                                        ReDim .Loads(M).SCoeffs(5)
                                        .Loads(M).SCoeffs(0).Numerator = EZRec2(L + 1).LNum.S0
                                        .Loads(M).SCoeffs(1).Numerator = EZRec2(L + 1).LNum.S1
                                        .Loads(M).SCoeffs(2).Numerator = EZRec2(L + 1).LNum.S2
                                        .Loads(M).SCoeffs(3).Numerator = EZRec2(L + 1).LNum.S3
                                        .Loads(M).SCoeffs(4).Numerator = EZRec2(L + 1).LNum.S4
                                        .Loads(M).SCoeffs(5).Numerator = EZRec2(L + 1).LNum.S5
                                        '-------
                                        .Loads(M).SCoeffs(0).Denominator = EZRec2(L + 1).LDen.S0
                                        .Loads(M).SCoeffs(1).Denominator = EZRec2(L + 1).LDen.S1
                                        .Loads(M).SCoeffs(2).Denominator = EZRec2(L + 1).LDen.S2
                                        .Loads(M).SCoeffs(3).Denominator = EZRec2(L + 1).LDen.S3
                                        .Loads(M).SCoeffs(4).Denominator = EZRec2(L + 1).LDen.S4
                                        .Loads(M).SCoeffs(5).Denominator = EZRec2(L + 1).LDen.S5
                                End Select

                        End Select
                    Next
                End If

                'ground media
                'initialize the global media parameters
                'EZRec1.gtype "P" perfect grounf
                'EZRec1.gtype "R" radials
                'EZRec1.gtype "F"  nec normal
                Select Case EZRec1.Gtype
                    Case "P"
                        .Env.FreeSpaceFlag = -1 'Actually perfect ground
                    Case "R"
                        .Env.FreeSpaceFlag = -1 'ez Radials mod NEC pg     
                    Case "F"
                        .Env.FreeSpaceFlag = 1 'Nec 
                End Select
                'this assume EzRT2(0) is byte limited into the ground data type record 35 bytes is set aside for ez
                .Env.NumMedia = EZRec1.NM
                If EZRec1.NM > 0 Then
                    ReDim .Env.EMedia(.Env.NumMedia)
                    Select Case EZRec1.BdryType
                        Case "R"
                            .Env.BoundaryType = 2
                        Case "X"
                            .Env.BoundaryType = 1
                        Case Else
                            .Env.BoundaryType = 1 'defaults to linear
                    End Select

                    For J = 1 To .Env.NumMedia
                        ' The radial count and radius come from record 1, so every medium gets the
                        ' same values.
                        .Env.EMedia(J - 1).RDC = EZRec2(J).MEps
                        .Env.EMedia(J - 1).Cond = EZRec2(J).MSigma
                        .Env.EMedia(J - 1).NumRad = EZRec1.NR
                        ' The file stores the radial diameter; the model uses the radius.
                        .Env.EMedia(J - 1).RadRad = EZRec1.RDia / 2
                        .Env.EMedia(J - 1).XorR = EZRec2(J).MCoord
                        .Env.EMedia(J - 1).Height = EZRec2(J).MHt
                    Next
                End If

                ' The value stays in MHz, as stored in the file.
                .FrequencyM = EZRec1.FMHz 'finally
            End With
            LoadEZ = True
        Catch ex As Exception
            ' A bad check value and any read or indexing failure all end here, shown to the user
            ' as a message.
            MsgBox(ex.Message)
            FileClose(1) 'make sure the file gets closed on exit
            LoadEZ = False
        End Try
    End Function

End Module
