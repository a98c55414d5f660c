''' <summary>
''' Loads antenna models from NEC card decks, two Yagi text formats and MN .ANT files into the
''' shared MyAntenna model, and writes that model back out as a NEC deck. Each import entry point
''' gets a path from GetFileToOpen, treats an empty path as a cancel, and calls its parser. It shows
''' the wire count only when the parser returns True. The parsers store every feed and load as a
''' percentage position along a 1-based wire number, and savenec turns those positions back into
''' segment numbers through getseg, the inverse of getpposn. All reading and writing uses file
''' number 1, so each routine closes it before another opens it.
''' </summary>
Module import
    Dim gotdata As Boolean = False

    ''' <summary>
    ''' Shows an open dialog with the given title and filter, which is pairs of description|pattern.
    ''' It returns the chosen path, or an empty string when the dialog ends any other way than OK.
    ''' Every caller reads the empty string as a cancel.
    ''' </summary>
    Private Function GetFileToOpen(ByVal mytitle As String, ByVal ft As String) As String
        Dim rtrn As String = ""
        Dim NF As New OpenFileDialog
        NF.AddExtension = True
        NF.Title = mytitle
        NF.ValidateNames = True
        NF.FileName = ""
        NF.Filter = ft
        If NF.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rtrn = NF.FileName
        End If
        Return rtrn
    End Function
    ''' <summary>
    ''' Same contract as GetFileToOpen but with a save dialog. AddExtension makes the dialog append
    ''' the filter's extension when the user types a bare name, so ExpNEC gets a .nec path.
    ''' </summary>
    Private Function GetFileToSave(ByVal mytitle As String, ByVal ft As String) As String
        Dim rtrn As String = ""
        Dim NF As New SaveFileDialog
        NF.AddExtension = True
        NF.Title = mytitle
        NF.ValidateNames = True
        NF.FileName = ""
        NF.Filter = ft
        If NF.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rtrn = NF.FileName
        End If
        Return rtrn
    End Function
    ''' <summary>
    ''' Imports a NEC deck. parsefile resets MyAntenna before it reads, so when it returns False the
    ''' previous model is already gone and a partly filled one is left. LastFile is still set to the
    ''' chosen path in that case.
    ''' </summary>
    Public Sub NECin()
        Dim myfn As String = ""
        gotdata = False
        myfn = GetFileToOpen("Choose NEC File", "NEC files (*.nec)|*.nec|All files (*.*)|*.*")
        ' An empty path means the dialog was cancelled, and neither the model nor LastFile
        ' changes.
        If myfn = "" Then
        Else
            If parsefile(myfn) Then
                MsgBox(MyAntenna.Geom.NoWires.ToString & " Wires loaded from " & myfn)
            End If
            LastFile = myfn
        End If
    End Sub

    ''' <summary>
    ''' Same flow as NECin for the Yagi text formats, with both .yw and .yag going through
    ''' parseYWfile. Unlike parsefile, parseYWfile writes MyAntenna only after a read that raised no
    ''' exception, so a failed import keeps the previous wires.
    ''' </summary>
    Public Sub YWin()
        Dim myfn As String = ""
        gotdata = False
        myfn = GetFileToOpen("Choose Yagi for Windows or Yagi Optimiser File", "Yagi Windows files (*.yw)|*.yw|YO files (*.yag)|*.yag")
        If myfn = "" Then
        Else
            If parseYWfile(myfn) Then
                MsgBox(MyAntenna.Geom.NoWires.ToString & " Wires loaded from " & myfn)
            End If
            LastFile = myfn
        End If
    End Sub
    '-----------------
    Public Sub EZin() 'ezNEC Import - April 2011
        Dim myfn As String = ""
        gotdata = False
        myfn = GetFileToOpen("Choose ezNEC .EZ file to Import", "ezNEC files (*.EZ)|*.EZ")
        If myfn = "" Then
        Else
            If LoadEZ(myfn) Then
                MsgBox(MyAntenna.Geom.NoWires.ToString & " Wires loaded from " & myfn)
            End If
            LastFile = myfn
        End If
    End Sub

    ''' <summary>
    ''' Same flow for MN .ANT files through parseAntfile. It collects wires, sources and loads in
    ''' local arrays first, so a failed read leaves MyAntenna untouched.
    ''' </summary>
    Public Sub AntWin() 'New AntWin 9.xx ANT file import April 2010
        Dim myfn As String = ""
        gotdata = False
        myfn = GetFileToOpen("Choose MN .ANT file", "MN files (*.ant)|*.ant")
        If myfn = "" Then
        Else
            If parseAntfile(myfn) Then
                MsgBox(MyAntenna.Geom.NoWires.ToString & " Wires loaded from " & myfn)
            End If
            LastFile = myfn
        End If
    End Sub
    '-----------------
    Public Sub ExpNEC()
        Dim myfn As String = ""
        myfn = GetFileToSave("Select File", "NEC(*.nec)|*.nec")
        If myfn = "" Then
        Else
            savenec(myfn)
            MsgBox(MyAntenna.Geom.NoWires.ToString & " Wires saved to " & myfn)
            LastFile = myfn
        End If
    End Sub

    ''' <summary>
    ''' Exports a .YC6 file. initializeme runs first, and SaveFile is called only when LoadYagi
    ''' returns True; otherwise no message appears and LastFile keeps its old value.
    ''' </summary>
    Public Sub ExpYC()
        Dim myfn As String = ""
        myfn = GetFileToSave("Select File", "YagiCAD File(*.YC6)|*.YC6")
        If myfn = "" Then
        Else
            initializeme()
            If LoadYagi() Then
                SaveFile(myfn)
                MsgBox("Saved to " & myfn)
                LastFile = myfn
            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes the model as a NEC card deck in a fixed order: a header CM, the stored comments as CM
    ''' cards with the last one on the CE card, one GW per wire, GE, one LD per load of types 0 to
    ''' 5, one EX per source, then FR, RP and EN. Numbers are formatted under the current culture
    ''' and passed through C2D, so every decimal separator in the deck is a point. Loads of any
    ''' other Ltype, such as the -2 Laplace loads from parseAntfile, produce no card.
    ''' </summary>
    Public Sub savenec(ByVal fn As String)
        Dim dummy As String = ""
        Dim temparray(2) As String
        Dim wire As Integer
        Dim i As Integer
        Dim source As Integer, load As Integer, loadMG As Integer

        ' An empty name returns before FileOpen, so no file is created or truncated.
        If fn = "" Then Exit Sub
        ' OpenMode.Output truncates an existing file, so a failure part way through leaves a
        ' partly written deck behind.
        FileOpen(1, fn, OpenMode.Output)
        Try
        dummy = "CM  Exported by NEC-TIE "
        PrintLine(1, dummy)
        ' All comments but the last become CM cards, and the last one goes on CE. With three
        ' comments, indices 0 and 1 are written as CM and index 2 as CE. With none, the loop does
        ' not run and CE is written bare after the header line.
        For i = 0 To MyAntenna.NumComments - 2
            dummy = "CM " & MyAntenna.Comments(i)
            PrintLine(1, dummy)
        Next
        If MyAntenna.NumComments < 1 Then
            dummy = "CE "
        Else
            dummy = "CE " & MyAntenna.Comments(MyAntenna.NumComments - 1)
        End If
        PrintLine(1, dummy)

        For wire = 0 To MyAntenna.Geom.NoWires - 1
            With MyAntenna.Geom.Wires(wire)
                ' Each coordinate goes through S2S10P, which gives a signed fixed-width field with
                ' five decimals. A value of 100 or more is written as +99.99999, while negative
                ' values are not capped.
                temparray(0) = S2S10P(.X1) + "  " + S2S10P(.Y1) + "  " + S2S10P(.Z1)
                temparray(1) = S2S10P(.X2) + "  " + S2S10P(.Y2) + "  " + S2S10P(.Z2)
                ' The custom format " 0000 " pads the tag to four digits between spaces. Tag 3
                ' with 15 segments gives "GW  0003  0015", followed by the two end points and the
                ' radius from S2S10R.
                dummy = "GW " + .Ntag.ToString(" 0000 ") + .Nsegs.ToString(" 0000") & "  " & temparray(0) & "  " & temparray(1) & "  " & S2S10R(.Rad)
                PrintLine(1, dummy)
            End With
        Next wire

        ' FreeSpaceFlag 1 writes GE 0 and any other value writes GE -1. parsefile reads back the
        ' same mapping, so the ground setting survives a round trip.
        If MyAntenna.Env.FreeSpaceFlag = 1 Then dummy = "GE 0 " Else dummy = "GE -1 "
        PrintLine(1, dummy)

        If MyAntenna.NumLoads > 0 Then
            For load = 0 To MyAntenna.NumLoads - 1
                With MyAntenna.Loads(load)
                    ' A load on WireNo 0 is written with tag 0 and segment 0, which the wire-deck
                    ' format reads as every segment of every wire. A load at PPosn 0 lies on every
                    ' pulse of its wire, so it is written with segment 0, the whole wire.
                    If .WireNo <> 0 And .PPosn <> 0 Then loadMG = getseg(.PPosn, MyAntenna.Geom.Wires(.WireNo - 1).Nsegs) Else loadMG = 0
                    ' Types 0 to 3 write R, L and C, and type 4 writes R and X. Type 5 writes only
                    ' the Resistance field, on segments 0 0, so it always covers the whole tagged
                    ' wire, or every wire when WireNo is 0. For the other types the first and last
                    ' segment are both loadMG, which places each load on one segment or on the
                    ' whole wire.
                    Select Case .Ltype
                        Case 0
                            ' WireNo2Tag turns the 1-based wire number into its GW tag, and WireNo
                            ' 0 gives tag 0. loadMG is concatenated without a format, so segment
                            ' numbers are written without leading zeros.
                            dummy = "LD 0" & WireNo2Tag(.WireNo).ToString(" 0000 ") & loadMG & "  " & loadMG & "  " & C2D(.Resistance.ToString) & "  " + C2D(.Inductance.ToString) & "  " & C2D(.Capacitance.ToString)
                            ' A load comment follows a single quote on the same card, where
                            ' parsefile picks it up again with GetComment on import.
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                        Case 1
                            dummy = "LD 1" & WireNo2Tag(.WireNo).ToString(" 0000 ") & loadMG & "  " & loadMG & "  " & C2D(.Resistance.ToString) & "  " + C2D(.Inductance.ToString) & "  " & C2D(.Capacitance.ToString)
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                        Case 2
                            dummy = "LD 2" & WireNo2Tag(.WireNo).ToString(" 0000 ") & loadMG & "  " & loadMG & "  " & C2D(.Resistance.ToString) & "  " + C2D(.Inductance.ToString) & "  " & C2D(.Capacitance.ToString)
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                        Case 3
                            dummy = "LD 3" & WireNo2Tag(.WireNo).ToString(" 0000 ") & loadMG & "  " & loadMG & "  " & C2D(.Resistance.ToString) & "  " + C2D(.Inductance.ToString) & "  " & C2D(.Capacitance.ToString)
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                        Case 4
                            dummy = "LD 4" & WireNo2Tag(.WireNo).ToString(" 0000 ") & loadMG & "  " & loadMG & "  " & C2D(.Resistance.ToString) & "  " + C2D(.Reactance.ToString)
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                        Case 5
                            dummy = "LD 5" & WireNo2Tag(.WireNo).ToString(" 0000 ") & "  0" & "  0  " & C2D(.Resistance.ToString)
                            If .Comment <> "" Then dummy = dummy & " ' " & .Comment
                            PrintLine(1, dummy)
                    End Select
                End With
            Next load
        End If
        ' Every source is written as an EX type 0 voltage source. WireNo must be at least 1 here,
        ' because the wire's segment count is read from Wires(WireNo - 1). For PPosn 50 on a
        ' 15-segment wire, getseg gives Ceiling(7.5) = 8, which is written as 0008 twice after the
        ' tag.
        For source = 0 To MyAntenna.NumSources - 1
            With MyAntenna.Sources(source)
                dummy = getseg(.PPosn, MyAntenna.Geom.Wires(.WireNo - 1).Nsegs).ToString("0000")
                ' Magnitude and phase in degrees become the real and imaginary parts Magn*cos and
                ' Magn*sin, the inverse of the Atan2 conversion in parsefile. Magn 2 at phase 90
                ' gives about 1.2E-16 and 2.
                dummy = "EX  0" & WireNo2Tag(.WireNo).ToString(" 0000  ") & dummy & "  " & dummy & "  " & C2D((.Magn * Math.Cos(.Phase * Math.PI / 180)).ToString) & "  " + C2D((.Magn * Math.Sin(.Phase * Math.PI / 180)).ToString)
                PrintLine(1, dummy)
            End With
        Next source
        ' Format pads the MHz value to four integer digits and three decimals, so 14.2 is written
        ' as 0014.200. One frequency is written, with no stepping.
        dummy = "FR 0 1 0 0  " & C2D(Format(MyAntenna.FrequencyM, "0000.000")) & " 1 "
        PrintLine(1, dummy)
        ' The RP card is the same for every export and does not depend on the model.
        dummy = "RP 0 1 2 1000 90 0 1 180"
        PrintLine(1, dummy)
        dummy = "EN "
        PrintLine(1, dummy)
        Finally
            FileClose(1) ' also when a write fails
        End Try
    End Sub

    ''' <summary>
    ''' The format string has positive, negative and zero sections, each with a leading space and an
    ''' explicit sign: 1.5 gives " +01.50000", -2.25 gives " -02.25000" and 0 gives " +00.00000".
    ''' Only values of 100 or more are replaced by the fixed string, so a value such as -150 is
    ''' formatted with three integer digits.
    ''' </summary>
    Public Function S2S10P(ByVal numin As Double) As String 'Formats a coordinate with a decimal point
        Dim temp As String
        If numin < 100 Then temp = numin.ToString(" +00.00000; -00.00000; +00.00000") Else temp = " +99.99999"
        Return (C2D(temp))
    End Function

    ''' <summary>
    ''' Uses the same three-section format with six decimals and one integer digit, so a radius of
    ''' 0.001 gives " +0.001000". A radius of 10 or more becomes " +9.999999".
    ''' </summary>
    Public Function S2S10R(ByVal numin As Double) As String 'Formats a radius with a decimal point
        Dim temp As String
        If numin < 10 Then temp = numin.ToString(" +0.000000; -0.000000; +0.000000") Else temp = " +9.999999"
        Return (C2D(temp))
    End Function

    ''' <summary>
    ''' Replaces every occurrence of mydecimal with a point, so text formatted under the current
    ''' culture can be written to a deck; D2C does the reverse. VB compares Nothing as equal to an
    ''' empty string, so a Nothing argument is returned as it is instead of reaching Replace.
    ''' </summary>
    Public Function C2D(ByVal snumin As String) As String
        If snumin <> "" Then
            Return (snumin.Replace(mydecimal, "."))
        Else
            Return snumin
        End If

    End Function


    ''' <summary>
    ''' Reverse of C2D: every point becomes mydecimal. The same handling of empty strings and
    ''' Nothing applies.
    ''' </summary>
    Public Function D2C(ByVal snumin As String) As String
        If snumin <> "" Then
            Return (snumin.Replace(".", mydecimal))
        Else
            Return snumin
        End If
    End Function

    ''' <summary>
    ''' Counts lines whose first two characters equal cardtype in any case, as parsefile reads
    ''' them. FileClose sits outside the Try, so file 1 is closed even after a read error.
    ''' </summary>
    Public Function countcard(ByVal fn As String, ByVal cardtype As String) As Integer
        Dim totals As Integer = 0
        Dim readit As String = ""
        ' With no name the count is 0, so parsefile then sizes that array to a single slot.
        If fn = "" Then Return totals
        Try
            FileOpen(1, fn, OpenMode.Input)
            Do While Not EOF(1)
                readit = LineInput(1)
                If Len(readit) > 1 Then
                    ' Only the line is upper-cased, so cardtype must be passed in capitals. A line
                    ' starting "cm note" counts for "CM" but could never match "cm".
                    If readit.Substring(0, 2).ToUpper = cardtype Then totals += 1
                End If
            Loop
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
        FileClose(1)
        Return (totals)
    End Function


    ''' <summary>
    ''' Reads a NEC card deck into MyAntenna in two passes. First, countcard scans the deck once per
    ''' card type to size the comment, wire, source and load arrays; then one pass fills them. The
    ''' GS scale and the frequency factor of LD 6 loads are applied after the pass, so their cards
    ''' may appear anywhere. The model is reset first, so on failure MyAntenna holds whatever was
    ''' read before the failing card.
    ''' </summary>
    Public Function parsefile(ByVal fn As String) As Boolean
        Dim temparray() As String
        Dim readit As String = ""
        Dim readk As String = ""
        Dim temps As String = ""
        Dim GS As Double = 1
        parsefile = True
        With MyAntenna
            ' Each ReDim takes a count as its upper bound, giving one more slot than there are
            ' cards. The extra slot also keeps each array non-empty when a card type is absent.
            .FrequencyM = 0.0
            ReDim .Comments(countcard(fn, "CM") + countcard(fn, "CE"))
            .NumComments = 0
            .Env.FreeSpaceFlag = 1 : .Env.NumMedia = 0
            ReDim .Geom.Wires(countcard(fn, "GW"))
            .Geom.NoWires = 0
            .Geom.NoSegments = 0
            .NumSources = 0
            ReDim .Sources(countcard(fn, "EX"))
            .NumLoads = 0
            ReDim .Loads(countcard(fn, "LD"))
            ' Registers unit names such as mm, in, pf and uh as symbols with their multipliers,
            ' using the same addvar call that SY cards use, so they exist before the first card is
            ' read.
            initdef(1, SoL)
            addvar("mm", 1 / 1000)
            addvar("cm", 1 / 100)
            addvar("in", 0.0254)
            addvar("ft", 0.30479999999999996)
            addvar("pf", 0.000000000001)
            addvar("nf", 0.000000001)
            addvar("uf", 0.000001)
            addvar("nh", 0.000000001)
            addvar("uh", 0.000001)
            Dim wirecounter As Integer = 0  'wirecounter as a hangover from ynec.
            Dim br_array() As String
            Try 'read file
                FileOpen(1, fn, OpenMode.Input)
                While Not EOF(1)
                    readit = LineInput(1)
                    ' readk is the comment-stripped, lower-cased copy used for tokens and card
                    ' names. readit keeps the original text and case for the comment bodies stored
                    ' from CM, CE and LD cards.
                    readk = StripComment(readit).ToLower
                    ' Lines of three characters or fewer after stripping are skipped, so a bare
                    ' card such as "EN" never reaches the Select.
                    If Len(readk) > 3 Then ' skip empty lines
                        ' Tokens come from readk, so this space only changes readit: "CMnote"
                        ' becomes "CM note", and Substring(2) below then yields " note".
                        readit = readit.Insert(2, " ")  'insert space to allow for odd formatting
                        temparray = parsestring(readk) 'put the line into an array.
                        temps = temparray(0)
                        ' Cards not listed here, such as GN, RP or EN, are read and ignored.
                        Select Case temps.ToUpper
                            Case "CM", "CE"
                                ' The stored text is everything after the first two characters, so
                                ' each comment keeps its leading space. savenec writes it back
                                ' after "CM ".
                                .Comments(.NumComments) = readit.Substring(2)
                                .NumComments += 1
                            Case "SY" 'symbol
                                ' The text after the card name is split on commas, and each piece
                                ' is registered as name = value, so "sy len=5.2, h=10" defines len
                                ' and h. The names are lower case because readk is.
                                br_array = parsestring(readk.Substring(2), ",")
                                For i As Integer = 0 To UBound(br_array)
                                    addvar(getLHS(br_array(i)), Eval(getRHS(br_array(i))))
                                Next
                            Case "GE"
                                ' Only a first field of exactly 0 means free space, and any other
                                ' number sets -1. A non-numeric field makes CInt raise, which
                                ' fails the whole import.
                                If CInt(temparray(1)) = 0 Then .Env.FreeSpaceFlag = 1 Else .Env.FreeSpaceFlag = -1
                            Case "GW"
                                ' The wire goes into slot NoWires, which the GW count bounds.
                                ' Inside this inner With the outer With on MyAntenna is hidden,
                                ' which is why the two counters below name MyAntenna explicitly.
                                With .Geom.Wires(.Geom.NoWires)
                                    .Ntag = convnum(temparray(1))
                                    .Nsegs = convnum(temparray(2))
                                    .X1 = convnum(temparray(3))
                                    .Y1 = convnum(temparray(4))
                                    .Z1 = convnum(temparray(5))
                                    .X2 = convnum(temparray(6))
                                    .Y2 = convnum(temparray(7))
                                    .Z2 = convnum(temparray(8))
                                    .Rad = convnum(temparray(9))
                                    MyAntenna.Geom.NoWires += 1
                                    MyAntenna.Geom.NoSegments += .Nsegs
                                End With
                            Case "GS"
                                ' Only the scale in the third field is kept, and the last GS card
                                ' wins. Scaling happens after the pass, so GW cards before and
                                ' after GS are scaled alike.
                                GS = convnum(temparray(3))
                            Case "EX"
                                'Excitation
                                If CInt(temparray(1)) = 0 Then
                                    ' Only type 0 voltage sources are imported. With tag 0 the
                                    ' segment number is absolute; a source whose tag matches no
                                    ' earlier GW card is skipped.
                                    wirecounter = Tag2Idx(.Geom.Wires, temparray(2))
                                    Dim exseg As Integer = CInt(temparray(3))
                                    If wirecounter = -1 Then wirecounter = Seg2Idx(.Geom.Wires, exseg)
                                    If wirecounter > -1 Then
                                        .Sources(.NumSources).WireNo = wirecounter + 1
                                        ' With midflg True the position is the segment's centre as
                                        ' a percentage: segment 8 of 15 gives 100 * 7.5 / 15 = 50.
                                        ' getseg in savenec turns 50 back into Ceiling(7.5) = 8.
                                        .Sources(.NumSources).PPosn = getpposn(exseg, .Geom.Wires(wirecounter).Nsegs, True)
                                        ' A six-token card holds the real and imaginary voltage in
                                        ' fields 4 and 5. Longer cards carry one more field before
                                        ' them, so the two parts sit in fields 5 and 6. Real 0 and
                                        ' imaginary 1 give magnitude 1 and phase 90 degrees.
                                        If UBound(temparray) = 5 Then
                                            .Sources(.NumSources).Magn = Math.Sqrt(Math.Pow(convnum(temparray(4)), 2) + Math.Pow(convnum(temparray(5)), 2))
                                            .Sources(.NumSources).Phase = Math.Atan2(convnum(temparray(5)), convnum(temparray(4))) * 180 / Math.PI
                                        Else
                                            .Sources(.NumSources).Magn = Math.Sqrt(Math.Pow(convnum(temparray(5)), 2) + Math.Pow(convnum(temparray(6)), 2))
                                            .Sources(.NumSources).Phase = Math.Atan2(convnum(temparray(6)), convnum(temparray(5))) * 180 / Math.PI
                                        End If
                                        .NumSources += 1
                                    End If
                                End If
                            Case "FR"
                                ' The frequency is taken from the sixth token, so "fr 0 1 0 0
                                ' 14.2" gives 14.2. A later FR card overwrites an earlier one.
                                .FrequencyM = convnum(temparray(5))
                            Case "LD"
                                .Loads(.NumLoads).Comment = GetComment(readit) 'extract comment (anything after ')
                                ' A negative index, from tag 0 or from an unmatched tag, leaves
                                ' WireNo 0, which savenec writes back as tag 0.
                                wirecounter = Tag2Idx(.Geom.Wires, temparray(2))
                                If wirecounter < 0 Then .Loads(.NumLoads).WireNo = 0 _
                                Else .Loads(.NumLoads).WireNo = wirecounter + 1

                                ' Segment 0 means the whole wire. With tag 0 a nonzero segment
                                ' is absolute; with a tag that matches no GW card read earlier,
                                ' the index is negative and the import fails.
                                Dim ldseg As Integer = CInt(temparray(3))
                                If wirecounter = -1 And ldseg <> 0 Then wirecounter = Seg2Idx(.Geom.Wires, ldseg) : .Loads(.NumLoads).WireNo = wirecounter + 1
                                If ldseg = 0 Then .Loads(.NumLoads).PPosn = 0 Else .Loads(.NumLoads).PPosn = getpposn(ldseg, .Geom.Wires(wirecounter).Nsegs, True)
                                ' Types 0 to 3 share one layout: R, L and C in fields 5, 6 and 7,
                                ' with any missing trailing field set to 0. "ld 0 1 8 8 50" has
                                ' upper bound 5 and gives R = 50 with L and C zero. The
                                ' end-segment field 4 is not read, so the load sits at its start
                                ' segment only.
                                Select Case CInt(temparray(1))
                                    Case 0
                                        .Loads(.NumLoads).Ltype = 0
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 7
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 6
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case 5
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case Else
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                        End Select
                                        .NumLoads += 1
                                    Case 1
                                        .Loads(.NumLoads).Ltype = 1
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 7
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 6
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case 5
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case Else
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                        End Select
                                        .NumLoads += 1
                                    Case 2
                                        .Loads(.NumLoads).Ltype = 2
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 7
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 6
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case 5
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case Else
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                        End Select
                                        .NumLoads += 1
                                    Case 3
                                        .Loads(.NumLoads).Ltype = 3
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 7
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 6
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case 5
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                            Case Else
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                        End Select
                                        .NumLoads += 1
                                    ' Type 4 holds R and X in fields 5 and 6, and a missing X is
                                    ' 0.
                                    Case 4
                                        .Loads(.NumLoads).Ltype = 4
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 6
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Reactance = convnum(temparray(6))
                                            Case 5
                                                .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                                .Loads(.NumLoads).Reactance = 0
                                            Case Else
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Reactance = 0
                                        End Select
                                        .NumLoads += 1
                                    ' Type 5 keeps field 5 in Resistance, which savenec writes
                                    ' back as the only value of an LD 5 card.
                                    Case 5
                                        .Loads(.NumLoads).Ltype = 5
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        .Loads(.NumLoads).Resistance = convnum(temparray(5))
                                        .Loads(.NumLoads).Reactance = 0
                                        .NumLoads += 1
                                    ' LD 6 is turned into a parallel RLC of type 1 with R =
                                    ' 2*pi*f*L*Q, where f is in MHz times 1E6. Q comes from field
                                    ' 5, L from field 6 and C from field 7. f comes from field 8
                                    ' when that field is present and non-zero, otherwise from the
                                    ' FR frequency. With f 14, L 1E-6 and Q 100, R is about 8796
                                    ' ohms.
                                    Case 6
                                        .Loads(.NumLoads).Ltype = 6
                                        .Loads(.NumLoads).SOrder = 0
                                        Dim Q As Double = convnum(temparray(5))
                                        Dim Fc As Double = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Select Case UBound(temparray)
                                            Case 8
                                                If convnum(temparray(8)) = 0 Then 'RLC 'If we specify Frequency
                                                    If .FrequencyM <> 0 Then
                                                        .Loads(.NumLoads).Resistance = 2 * Math.PI * .FrequencyM * 1000000 * convnum(temparray(6)) * Q
                                                        .Loads(.NumLoads).Ltype = 1
                                                    Else
                                                        ' No FR card has been read yet, so R omits the
                                                        ' frequency factor and Ltype stays 6. The loop after
                                                        ' the pass then multiplies by the final frequency.
                                                        ' With L 1E-6 and Q 100 the stored R is 628.3, which
                                                        ' becomes about 8796 once multiplied by 14.
                                                        .Loads(.NumLoads).Resistance = 2 * Math.PI * 1000000 * convnum(temparray(6)) * Q
                                                    End If
                                                Else
                                                    Fc = convnum(temparray(8))
                                                    .Loads(.NumLoads).Resistance = 2 * Math.PI * convnum(temparray(8)) * 1000000 * convnum(temparray(6)) * Q
                                                    .Loads(.NumLoads).Ltype = 1
                                                End If
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 7 'R L C
                                                If .FrequencyM <> 0 Then
                                                    .Loads(.NumLoads).Resistance = 2 * Math.PI * .FrequencyM * 1000000 * convnum(temparray(6)) * Q
                                                    .Loads(.NumLoads).Ltype = 1
                                                Else
                                                    .Loads(.NumLoads).Resistance = 2 * Math.PI * 1000000 * convnum(temparray(6)) * Q
                                                End If
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = convnum(temparray(7))
                                            Case 6 'R L
                                                If .FrequencyM <> 0 Then
                                                    .Loads(.NumLoads).Resistance = 2 * Math.PI * .FrequencyM * 1000000 * convnum(temparray(6)) * Q
                                                    .Loads(.NumLoads).Ltype = 1
                                                Else
                                                    .Loads(.NumLoads).Resistance = 2 * Math.PI * 1000000 * convnum(temparray(6)) * Q
                                                End If
                                                .Loads(.NumLoads).Inductance = convnum(temparray(6))
                                                .Loads(.NumLoads).Capacitance = 0
                                            ' Without L there is nothing to convert, so the load
                                            ' becomes type 0 with all values 0.
                                            Case Else 'R
                                                .Loads(.NumLoads).Ltype = 0
                                                .Loads(.NumLoads).Resistance = 0
                                                .Loads(.NumLoads).Inductance = 0
                                                .Loads(.NumLoads).Capacitance = 0
                                        End Select
                                        ' Q is recorded in the comment, and so is the frequency
                                        ' when field 8 gave one; savenec writes that comment after
                                        ' the card.
                                        .Loads(.NumLoads).Comment = .Loads(.NumLoads).Comment & " Converted from LD6 with Q = " & Q.ToString
                                        If Fc <> 0 Then .Loads(.NumLoads).Comment = .Loads(.NumLoads).Comment & " Specified F(MHZ) = " & Fc.ToString
                                        .NumLoads += 1
                                    ' LD 7 becomes a type 2 load carrying only an inductance L =
                                    ' 2E-7 * (Diel*Ro/Ri)^(1/12) * (1 - 1/Diel) * ln(Ro/Ri). Diel
                                    ' is field 5, Ro is the outer radius in field 6 and Ri is the
                                    ' wire radius. With Diel 3, Ro 2 mm and Ri 1 mm, L is about
                                    ' 1.07E-7.
                                    Case 7 'insulated wire
                                        .Loads(.NumLoads).Ltype = 2
                                        .Loads(.NumLoads).SOrder = 0
                                        ReDim .Loads(.NumLoads).SCoeffs(.Loads(.NumLoads).SOrder)
                                        Dim Diel As Double = convnum(temparray(5))
                                        Dim OuterR As Double = convnum(temparray(6))
                                        Dim InnerR As Double
                                        ' A load with tag 0, or one placed by absolute segment,
                                        ' that leaves the index negative takes the radius of the
                                        ' first wire.
                                        If wirecounter < 0 Then
                                            InnerR = .Geom.Wires(0).Rad
                                        Else
                                            InnerR = .Geom.Wires(wirecounter).Rad
                                        End If
                                        ' When the outer radius does not exceed the wire's radius,
                                        ' NumLoads is not advanced, as also happens for type
                                        ' numbers above 7. The next LD card then reuses this slot
                                        ' and overwrites its comment.
                                        If OuterR > InnerR Then
                                            .Loads(.NumLoads).Inductance = 0.0000002 * Math.Pow(Diel * OuterR / InnerR, 1 / 12) * (1 - 1 / Diel) * Math.Log(OuterR / InnerR)
                                            .Loads(.NumLoads).Resistance = 0
                                            .Loads(.NumLoads).Capacitance = 0
                                            .Loads(.NumLoads).Comment = .Loads(.NumLoads).Comment & "Converted from LD7 with Diel = " & Diel.ToString & "  and Outer Radius = " & OuterR.ToString
                                            .NumLoads += 1
                                        End If
                                End Select
                        End Select
                    End If
                End While
            Catch ex As Exception
                ' Any conversion error, index outside an array or unmatched segment lands here.
                ' temps holds the card name of the line being parsed, and the message shows it.
                MsgBox("Import problem with file, check all values including " & temps)
                parsefile = False
            End Try
            ' FileClose sits outside the Try, so file 1 is released after a failed read too.
            FileClose(1)
            ' GS multiplies both end points and the radius of every wire, whichever order the GS
            ' and GW cards appeared in.
            If parsefile Then 'apply GS
                If GS <> 1 Then
                    For wire As Integer = 0 To .Geom.NoWires - 1
                        With .Geom.Wires(wire)
                            .X1 *= GS
                            .Y1 *= GS
                            .Z1 *= GS
                            .X2 *= GS
                            .Y2 *= GS
                            .Z2 *= GS
                            .Rad *= GS
                        End With
                    Next
                End If
                ' Only loads that are still type 6 reach here, namely those read before any FR
                ' card; multiplying by the final frequency completes R = 2*pi*f*L*Q. With no FR
                ' card at all they stay type 6, and savenec writes no card for them.
                If .FrequencyM <> 0.0 Then ' convert LD6 to LD1
                    For load As Integer = 0 To .NumLoads - 1
                        If .Loads(load).Ltype = 6 Then
                            .Loads(load).Resistance *= .FrequencyM
                            .Loads(load).Ltype = 1
                        End If
                    Next load
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Reads a Yagi element table into MyAntenna. The file holds a description line, optional
    ''' height and material lines, a frequency line and a header giving the element count and the
    ''' length unit. Rows of section diameters and element rows of position and section lengths
    ''' follow. Every length is converted to metres with scalefactor. Each element becomes a centre
    ''' wire from X = -L to +L plus a mirrored pair of wires for every further section, all lying
    ''' along X at the element's Y position and the given height. One source goes at the centre of
    ''' the second element's centre wire.
    ''' </summary>
    Public Function parseYWfile(ByVal fn As String) As Boolean
        Dim readk As String = ""
        Dim SQrs(,) As Double, SQrads(,) As Double
        ' Ncount is the highest section column kept per element. The arrays are first sized for
        ' one element and resized once the header gives the real count.
        Dim Ncount As Integer = 20
        Dim Numberofsqs As Integer = 0
        Dim NumSpacings As Integer
        Dim temparray2() As String
        Dim gotspacings As Boolean = True
        Dim fmult As Double = 1
        Dim Zheight As String = "0"
        Dim Zmetres As Double = 0.0
        ' F_MHz starts at SoL and keeps that value when the frequency line has more than five
        ' tokens.
        Dim F_MHz As Double = SoL
        Dim CondO As Double = 0.0
        Dim retbool As Boolean = True
        Dim ExtraC(1) As String
        Dim NumberofExtraC As Integer = 0
        SQrs = New Double(Numberofsqs, Ncount) {} 'section lengths
        SQrads = New Double(Numberofsqs, Ncount) {} 'section diameters
        Dim Spacings() As Double
        Dim NumberOfElements(Numberofsqs) As Integer
        Dim Positions(Numberofsqs) As Double
        Dim wirecounter As Integer = 0
        initdef(1, F_MHz)
        Try 'read file
            FileOpen(1, fn, OpenMode.Input)
            ' The first line is always kept as the first comment, whatever it holds.
            readk = LineInput(1) 'read desc.
            NumberofExtraC += 1
            ExtraC(0) = readk
            readk = LineInput(1) 'read freq record
            temparray2 = parsestring(readk)
            ' Lines before the frequency record are either "height value" or a material name. The
            ' loop ends at the first line whose first token's first 3 characters, or all of a
            ' shorter token, are numeric.
            Do Until BeginsWithNum(temparray2(0), 3) 'assume it is either height or material
                ' Height is kept as text because the length unit is known only from the header
                ' line, and it is scaled once Zmetres is computed. A recognised material sets
                ' CondO, which later becomes a whole-structure LD 5 load, and any other word is
                ' ignored.
                Select Case temparray2(0).ToLower
                    Case "height"
                        Zheight = temparray2(1)
                    Case "copper"
                        CondO = 58001276
                    Case "silver"
                        CondO = 62900000
                    Case "aluminium"
                        CondO = 37700000
                    Case "6063-t832"
                        CondO = 30800000
                    Case "6061-t6"
                        CondO = 24900000
                    Case "brass"
                        CondO = 15600000
                    Case "phosphor"
                        CondO = 9090000
                    Case "steel"
                        CondO = 1390000
                End Select
                readk = LineInput(1)
                temparray2 = parsestring(readk)
            Loop

            ' A numeric last token means the value is already in MHz. Otherwise the last token
            ' names the unit, so "14200 kHz" gives fmult 0.001. An unknown unit word leaves the
            ' factor at 1.
            If BeginsWithNum(temparray2(UBound(temparray2)), 3) Then
                fmult = 1
            Else
                Select Case temparray2(UBound(temparray2)).ToUpper
                    Case "HZ"
                        fmult = 0.000001
                    Case "KHZ"
                        fmult = 0.001
                    Case "MHZ"
                        fmult = 1.0
                    Case "GHZ"
                        fmult = 1000.0
                    Case Else
                        fmult = 1
                End Select
            End If
            ' With one or two tokens the number comes from the first token, and with three to five
            ' from the second: "14.2 MHz" gives 14.2, and "F 14200 kHz" also gives 14.2. Val reads
            ' only the leading number and gives 0 for text.
            Select Case UBound(temparray2)
                Case 0
                    F_MHz = Val(temparray2(0)) * fmult
                Case 1
                    F_MHz = Val(temparray2(0)) * fmult
                Case 2
                    F_MHz = Val(temparray2(1)) * fmult
                Case 3
                    F_MHz = Val(temparray2(1)) * fmult
                Case 4
                    F_MHz = Val(temparray2(1)) * fmult
                Case Else
                    F_MHz = SoL
            End Select
            FrefM = F_MHz
            'need another line.
            readk = LineInput(1)
            temparray2 = parsestring(readk)

            ' The header's first token is the number of element rows, and its third token is the
            ' length unit. With fewer than three tokens, or an unknown unit word, inches are used.
            ' CInt raises on a non-numeric count, which fails the import.
            Numberofsqs = CInt(temparray2(0))
            ReDim SQrs(Numberofsqs, Ncount)
            ReDim SQrads(Numberofsqs, Ncount)
            ReDim NumberOfElements(Numberofsqs)
            ReDim Positions(Numberofsqs)
            ReDim Spacings(Ncount)
            If UBound(temparray2) < 2 Then
                scalefactor = 0.025400050800101603
            Else
                Select Case temparray2(2).ToLower
                    Case "inches", "in"
                        scalefactor = 0.025400050800101603
                    Case "feet", "ft", "fe", "'"
                        scalefactor = 0.30480060960121924
                    Case "meters", "metres", "me", "m"
                        scalefactor = 1
                    Case "centimeters", "cm", "ce"
                        scalefactor = 0.01
                    Case "millimeters", "mm", "mi"
                        scalefactor = 0.001
                    Case "wavelengths", "w", "wa"
                        ' Converts wavelengths to metres, because SoL / F_MHz is the
                        ' wavelength in metres. At 14 MHz one wavelength is 21.41 m.
                        scalefactor = SoL / F_MHz
                    Case Else
                        scalefactor = 0.025400050800101603
                End Select
            End If
            ' The height string read before the frequency line is now converted with the known
            ' unit. Without a height line it is "0".
            Zmetres = convnum(Zheight) * scalefactor 'to m
            Dim rowcount As Integer = 1
            While Not EOF(1)
                readk = LineInput(1)
                ' Short lines are appended to the comments instead, and so is every line once
                ' Numberofsqs element rows have been stored.
                If Len(readk) > 3 And rowcount < (Numberofsqs + 1) Then
                    temparray2 = parsestring(readk)
                    ' Only the first eight characters decide the row kind, and the padding keeps
                    ' Substring valid on short lines. A row starting with eight spaces, or with a
                    ' tab in its first two characters, is a diameter row whose tokens are all
                    ' values, and it makes element positions absolute. A row starting with SPACING
                    ' has a label first and makes positions cumulative.
                    Dim tempsp As String = (readk & "        ").Substring(0, 8) 'padded for short rows
                    If tempsp = "        " Or tempsp.Substring(0, 2).Contains(vbTab) Then
                        gotspacings = True
                        NumSpacings = UBound(temparray2) + 1
                        For i As Integer = 1 To NumSpacings
                            ' Spacings holds per-section diameters from index 1. They become
                            ' SQrads and are halved into radii when the wires are built. Every
                            ' element row after this uses the column count of the latest diameter
                            ' row.
                            Spacings(i) = convnum(temparray2(i - 1)) * scalefactor
                        Next
                    ElseIf tempsp.ToUpper.Substring(0, 7) = "SPACING" Then
                        gotspacings = False
                        NumSpacings = UBound(temparray2)
                        For i As Integer = 1 To NumSpacings
                            Spacings(i) = convnum(temparray2(i)) * scalefactor
                        Next
                    Else
                        ' The first element row always sits at position 0. After a SPACING row,
                        ' the first token is the gap from the previous element, so gaps of 30 and
                        ' 40 inches put rows 2 and 3 at 0.762 m and 1.778 m. After a blank-led
                        ' row, the token is the absolute position.
                        If rowcount = 1 Then
                            Positions(rowcount) = 0
                        Else
                            If gotspacings Then
                                Positions(rowcount) = convnum(temparray2(0)) * scalefactor
                            Else
                                Positions(rowcount) = Positions(rowcount - 1) + convnum(temparray2(0)) * scalefactor
                            End If
                        End If
                        ' Tokens from 1 onward are section lengths paired with the diameter
                        ' columns, and columns beyond the row's tokens get length 0 and later
                        ' produce no wire. An element row read before any diameter row has no
                        ' columns, because NumSpacings is still 0. Only element rows advance
                        ' rowcount.
                        NumberOfElements(rowcount) = NumSpacings
                        For drawcol As Integer = 1 To NumberOfElements(rowcount)
                            SQrads(rowcount, drawcol) = Spacings(drawcol)
                            If drawcol > UBound(temparray2) Then
                                SQrs(rowcount, drawcol) = 0
                            Else
                                SQrs(rowcount, drawcol) = convnum(temparray2(drawcol)) * scalefactor
                            End If
                        Next
                        rowcount += 1
                    End If
                Else
                    NumberofExtraC += 1
                    ReDim Preserve ExtraC(NumberofExtraC)
                    ExtraC(NumberofExtraC - 1) = readk
                End If
            End While

        Catch ex As Exception
            MsgBox("Import problem with file ")
            retbool = False
        End Try
        FileClose(1)
        'Lets make the ant file
        If retbool Then
            ' MyAntenna is written only after a read without exceptions. Its comments come from
            ' the description line and from every row routed to ExtraC.
            With MyAntenna
                .FrequencyM = F_MHz
                .NumComments = NumberofExtraC
                ReDim .Comments(NumberofExtraC)
                For i As Integer = 0 To NumberofExtraC - 1
                    .Comments(i) = ExtraC(i)
                Next
                .Env.FreeSpaceFlag = 1
                ' The wire count is 2 * non-zero sections - elements, because the first section of
                ' each element is one centre wire and each further non-zero section gives two.
                ' Three elements of two non-zero sections each give 2 * 6 - 3 = 9 wires. The build
                ' loop always makes a centre wire for the first section, so the count matches when
                ' each first length is non-zero.
                wirecounter = 0 'zero counter
                Dim feedwire As Integer = 0 'wire number fed by the source
                For sqno As Integer = 1 To Numberofsqs
                    For element As Integer = 1 To NumberOfElements(sqno)
                        If SQrs(sqno, element) <> 0 Then wirecounter += 1
                    Next
                Next
                .Geom.NoWires = wirecounter * 2 - Numberofsqs
                ReDim .Geom.Wires(.Geom.NoWires)
                wirecounter = 0
                Dim lastwire As Integer = 0 'last wire built on this element
                For sqno As Integer = 1 To Numberofsqs
                    For element As Integer = 1 To NumberOfElements(sqno)
                        ' The first length is a half length, since the wire runs from -L to +L.
                        ' Ntag is the wire index + 1, and the 15 segments are replaced by autoseg
                        ' below.
                        If element = 1 Then  ' first section is centred on the boom
                            .Geom.Wires(wirecounter).X1 = -SQrs(sqno, element)
                            .Geom.Wires(wirecounter).X2 = SQrs(sqno, element)
                            .Geom.Wires(wirecounter).Y1 = Positions(sqno)
                            .Geom.Wires(wirecounter).Y2 = Positions(sqno)
                            .Geom.Wires(wirecounter).Z1 = Zmetres
                            .Geom.Wires(wirecounter).Z2 = Zmetres
                            .Geom.Wires(wirecounter).Rad = SQrads(sqno, element) / 2
                            .Geom.Wires(wirecounter).Ntag = wirecounter + 1
                            .Geom.Wires(wirecounter).Nsegs = 15
                            lastwire = wirecounter
                            wirecounter += 1
                            ' feedwire takes wirecounter after the increment, which is the 1-based
                            ' number of the second element row's centre wire. With no second row
                            ' it stays 0.
                            If sqno = 2 Then
                                feedwire = wirecounter
                            End If
                        ElseIf SQrs(sqno, element) <> 0 Then
                            ' Each further section continues outward from lastwire's X2, and
                            ' lastwire then moves to the new wire, so sections chain along +X
                            ' while the next wire mirrors each one to -X. A centre half length of
                            ' 0.2 and a section of 0.3 give wires from -0.2 to 0.2, from 0.2 to
                            ' 0.5 and from -0.2 to -0.5.
                            .Geom.Wires(wirecounter).X1 = .Geom.Wires(lastwire).X2
                            .Geom.Wires(wirecounter).X2 = .Geom.Wires(lastwire).X2 + SQrs(sqno, element)
                            .Geom.Wires(wirecounter).Y1 = Positions(sqno)
                            .Geom.Wires(wirecounter).Y2 = Positions(sqno)
                            .Geom.Wires(wirecounter).Z1 = Zmetres
                            .Geom.Wires(wirecounter).Z2 = Zmetres
                            .Geom.Wires(wirecounter).Rad = SQrads(sqno, element) / 2
                            .Geom.Wires(wirecounter).Ntag = wirecounter + 1
                            .Geom.Wires(wirecounter).Nsegs = 15
                            lastwire = wirecounter
                            wirecounter += 1
                            .Geom.Wires(wirecounter).X1 = -.Geom.Wires(wirecounter - 1).X1
                            .Geom.Wires(wirecounter).X2 = -.Geom.Wires(wirecounter - 1).X2
                            .Geom.Wires(wirecounter).Y1 = Positions(sqno)
                            .Geom.Wires(wirecounter).Y2 = Positions(sqno)
                            .Geom.Wires(wirecounter).Z1 = Zmetres
                            .Geom.Wires(wirecounter).Z2 = Zmetres
                            .Geom.Wires(wirecounter).Rad = SQrads(sqno, element) / 2
                            .Geom.Wires(wirecounter).Ntag = wirecounter + 1
                            .Geom.Wires(wirecounter).Nsegs = 15
                            wirecounter += 1
                        End If
                    Next
                Next
                ' now do the autoseg
                autoseg(.Geom.Wires, .Geom.NoWires, .FrequencyM, False, 40)
                ' totalsegs reads MyAntenna's wire array, so it must follow the wire count and
                ' autoseg.
                .Geom.NoSegments = totalsegs()
                ' next step create/fill source & source details
                .NumSources = 1
                ReDim .Sources(1)
                ' A recognised material adds one LD 5 load with WireNo 0 and PPosn 0, which
                ' savenec writes with tag 0 so that it covers every wire.
                If CondO = 0.0 Then
                    .NumLoads = 0
                    ReDim .Loads(0)
                Else ' add conductor loss
                    .NumLoads = 1
                    ReDim .Loads(1)
                    .Loads(0).Ltype = 5
                    .Loads(0).WireNo = 0
                    .Loads(0).PPosn = 0
                    .Loads(0).Resistance = CondO
                End If
                .Sources(0).WireNo = feedwire
                .Sources(0).Magn = 1
                .Sources(0).Phase = 0
                .Sources(0).PPosn = 50
            End With
        End If
        parseYWfile = retbool
    End Function
    '-----------------
    Public Function parseAntfile(ByVal fn As String) As Boolean
        Dim ResegFlag As Boolean = False
        Dim readk As String = ""
        Dim temparray2() As String
        Dim dnowires As Integer = 0 'total no of Wires in file
        Dim Dnosources As Integer = 0 'no of sources
        Dim DNoloads As Integer = 0 'no of loads
        Dim currentc As Integer
        Dim currentg As Integer
        Dim currents As Integer
        Dim currentl As Integer
        Dim shift_x As Double 'Shift set by shift cards
        Dim shift_y As Double
        Dim shift_z As Double
        Dim temp_wire As Wire 'reflected wire
        Dim zwires(1) As Wire 'wires read from the file
        Dim zsources(1) As Source
        Dim zloads(1) As Load
        Dim fmult As Double = 1
        Dim F_MHz As Double = SoL
        Dim movem As Boolean = False
        Dim ZFlag As Integer = 1
        Dim CondO As Double = 0.0
        Dim retbool As Boolean = True
        Dim LapFlag As Boolean
        Dim ExtraC(1) As String
        Dim NumberofExtraC As Integer = 0
        initdef(1, F_MHz)
        Try 'read file
            FileOpen(1, fn, OpenMode.Input)
            readk = LineInput(1)
            ' Blank lines before the title and before the environment line are skipped. Reaching
            ' the end of the file inside these loops makes LineInput raise, which fails the
            ' import.
            Do Until readk <> "" 'skip any blank records
                readk = LineInput(1)
            Loop
            NumberofExtraC += 1
            ExtraC(0) = readk
            readk = LineInput(1)
            Do Until readk <> "" 'skip any blank records
                readk = LineInput(1)
            Loop
            temparray2 = parsestring(readk)
            ' Only "free" gives free space, and any other word gives ground flag -1. "sym"
            ' anywhere on a free-space line turns on the Y mirror applied after reading.
            Select Case temparray2(0).ToLower
                Case "free"
                    ZFlag = 1
                    If readk.ToLower.Contains("sym") Then movem = True
                Case Else
                    ZFlag = -1
            End Select
            readk = StripComment(LineInput(1))
            Do Until readk <> ""
                readk = StripComment(LineInput(1))
            Loop
            temparray2 = parsestring(readk)
            ' With ground, a second token beginning "zone" introduces a block whose line count is
            ' the first token. Those lines are read and discarded, and the next non-blank line is
            ' taken as the frequency line. AndAlso keeps a one-token line from indexing a missing
            ' second token, and ResegFlag makes later wires get automatic segment counts.
            If ZFlag = -1 AndAlso UBound(temparray2) > 0 AndAlso (temparray2(1).ToLower & "    ").Substring(0, 4) = "zone" Then
                ResegFlag = True
                Dim uno As Integer = CInt(temparray2(0))
                For i As Integer = 1 To uno
                    readk = StripComment(LineInput(1))
                    Do Until readk <> ""
                        readk = StripComment(LineInput(1))
                    Loop
                    temparray2 = parsestring(readk)
                Next
                readk = StripComment(LineInput(1))
                Do Until readk <> ""
                    readk = StripComment(LineInput(1))
                Loop
                temparray2 = parsestring(readk)
            End If
            ' The frequency unit and the choice of token follow the same rules as in parseYWfile.
            If BeginsWithNum(temparray2(UBound(temparray2)), 3) Then
                fmult = 1
            Else
                Select Case temparray2(UBound(temparray2)).ToUpper
                    Case "HZ"
                        fmult = 0.000001
                    Case "KHZ"
                        fmult = 0.001
                    Case "MHZ"
                        fmult = 1.0
                    Case "GHZ"
                        fmult = 1000.0
                    Case Else
                        fmult = 1
                End Select
            End If
            Select Case UBound(temparray2)
                Case 0
                    F_MHz = Val(temparray2(0)) * fmult
                Case 1
                    F_MHz = Val(temparray2(0)) * fmult
                Case 2
                    F_MHz = Val(temparray2(1)) * fmult
                Case 3
                    F_MHz = Val(temparray2(1)) * fmult
                Case 4
                    F_MHz = Val(temparray2(1)) * fmult
                Case Else
                    F_MHz = SoL
            End Select
            FrefM = F_MHz
            readk = StripComment(LineInput(1))
            Do Until readk <> ""
                readk = StripComment(LineInput(1))
            Loop
            temparray2 = parsestring(readk)
            ' The first token is the wire count, which also decides when the wire section ends;
            ' CInt raises on text.
            dnowires = CInt(temparray2(0))
            ReDim zwires(dnowires)

            If UBound(temparray2) < 2 Then
                scalefactor = 0.025400050800101603
            Else
                ' A second token other than wire or wires is a material. A known one sets CondO,
                ' an unknown one gives 0 and no load, and either way the wires are resegmented.
                ' The unit is the last token, and with fewer than three tokens inches are assumed.
                If temparray2(1).ToLower <> "wire" And temparray2(1).ToLower <> "wires" Then
                    CondO = Getcond(temparray2(1))
                    ResegFlag = True
                End If

                Select Case temparray2(UBound(temparray2)).ToLower
                    Case "inches", "in"
                        scalefactor = 0.025400050800101603
                    Case "feet", "ft", "fe", "'"
                        scalefactor = 0.30480060960121924
                    Case "meters", "metres", "me", "m"
                        scalefactor = 1
                    Case "centimeters", "cm", "ce"
                        scalefactor = 0.01
                    Case "millimeters", "mm", "mi"
                        scalefactor = 0.001
                    Case "wavelengths", "w", "wa"
                        scalefactor = SoL / F_MHz
                    Case Else
                        scalefactor = 0.025400050800101603
                End Select
            End If
            currentg = 0 ' 0 = wires, 1 = no of sources, 2 = sources, 3 = no of loads, 4 = loads, 5 = load data, 6 = the rest
            currentc = 0
            currents = 0
            currentl = 0
            shift_x = 0.0
            shift_y = 0.0
            shift_z = 0.0
            LapFlag = False
            ' Every line is stripped of comments first, and lines of three characters or fewer are
            ' skipped in every state. The unstripped readk is what gets stored whenever a line is
            ' kept as a comment.
            Do Until EOF(1)
                readk = LineInput(1)
                Dim templine As String = StripComment(readk)
                If Len(templine) > 3 Then
                    temparray2 = parsestring(templine)
                    Select Case currentg
                        Case 0
                            Select Case temparray2(0).ToLower
                                ' Shift values are added to the raw coordinates before scaling, so
                                ' they are in file units. "shift x 1 z 2" moves later wires by 1
                                ' in X and 2 in Z until "shift end" clears all three. Each
                                ' keyword, end included, is taken together with the token after
                                ' it. An unknown keyword keeps the whole line as a comment, once
                                ' per unknown keyword.
                                Case "shift"
                                    ResegFlag = True
                                    For i As Integer = 1 To UBound(temparray2) Step 2
                                        Select Case temparray2(i).ToLower
                                            Case "end"
                                                shift_x = 0.0
                                                shift_y = 0.0
                                                shift_z = 0.0
                                            Case "x"
                                                shift_x = convnum(temparray2(i + 1))
                                            Case "y"
                                                shift_y = convnum(temparray2(i + 1))
                                            Case "z"
                                                shift_z = convnum(temparray2(i + 1))
                                            Case Else
                                                'keep unknown shift as a comment
                                                NumberofExtraC += 1
                                                ReDim Preserve ExtraC(NumberofExtraC)
                                                ExtraC(NumberofExtraC - 1) = readk
                                        End Select
                                    Next
                                ' The rotation is not applied to any coordinates. The line is kept
                                ' as a comment, and the wires are resegmented.
                                Case "rotate"
                                    ResegFlag = True
                                    NumberofExtraC += 1
                                    ReDim Preserve ExtraC(NumberofExtraC)
                                    ExtraC(NumberofExtraC - 1) = readk
                                Case Else
                                    ' A define line registers a symbol and, like shift and rotate,
                                    ' makes every later wire take an automatic segment count.
                                    If isDefine(templine) Then
                                        addvar(getLHS(templine), Eval(getRHS(templine)))
                                        ResegFlag = True
                                    Else
                                        ' A wire line holds the segment count, both end points and
                                        ' a diameter, which is halved into the radius. Ntag is the
                                        ' wire's 1-based position.
                                        With zwires(currentc)
                                            .Ntag = currentc + 1
                                            .X1 = (convnum(temparray2(1)) + shift_x) * scalefactor
                                            .Y1 = (convnum(temparray2(2)) + shift_y) * scalefactor
                                            .Z1 = (convnum(temparray2(3)) + shift_z) * scalefactor
                                            .X2 = (convnum(temparray2(4)) + shift_x) * scalefactor
                                            .Y2 = (convnum(temparray2(5)) + shift_y) * scalefactor
                                            .Z2 = (convnum(temparray2(6)) + shift_z) * scalefactor
                                            .Rad = convnum(temparray2(7)) * scalefactor / 2
                                            ' A negative count is used as its magnitude and also
                                            ' turns ResegFlag on for every later wire. When
                                            ' ResegFlag is on, or the count is 1, autoseg picks an
                                            ' even count near 20 per wavelength and the file's
                                            ' count acts as a minimum. A 5 m wire at 14 MHz gives
                                            ' 4.67, rounded to 5 and made even, so 6. Otherwise
                                            ' the count is taken as given.
                                            Dim tempnoseg As Integer = convnum(temparray2(0))
                                            If tempnoseg < 0 Then
                                                ResegFlag = True
                                                .Nsegs = -(tempnoseg)
                                            ElseIf ResegFlag Or tempnoseg = 1 Then
                                                autoseg(zwires(currentc), F_MHz, True, 20)
                                                If .Nsegs < tempnoseg Then .Nsegs = tempnoseg
                                            Else
                                                .Nsegs = tempnoseg
                                            End If
                                            'Nsegs different from mnforms
                                            currentc += 1
                                            ' After the declared number of wire lines, the next
                                            ' line is taken as the source count.
                                            If currentc = dnowires Then currentg = 1
                                        End With
                                    End If
                            End Select
                        Case 1 'no of sources
                            ' A count of 0 skips straight to the load count line; otherwise the
                            ' next Dnosources source lines are read. The array gets one spare
                            ' slot.
                            Dnosources = CInt(temparray2(0))
                            ReDim zsources(Dnosources)
                            If Dnosources > 0 Then
                                currentg = 2
                                initdef(1, F_MHz)
                            Else
                                currentg = 3
                            End If
                        Case 2 'sources
                            If isDefine(templine) Then
                                addvar(getLHS(templine), Eval(getRHS(templine)))
                            Else
                                With zsources(currents)
                                    ' A numeric first token is a pulse number, passed to
                                    ' getWN_PPos with the wires read so far and with the source's
                                    ' PPosn and WireNo. Magnitude and phase follow in tokens 1 and
                                    ' 2.
                                    If IsNumeric(temparray2(0)) Then
                                        getWN_PPos(zwires, ZFlag, dnowires, CInt(convnum(temparray2(0))), .PPosn, .WireNo)
                                        .Magn = convnum(temparray2(1))
                                        .Phase = convnum(temparray2(2))
                                    Else
                                        ResegFlag = True
                                        Select Case temparray2(0).ToLower
                                            Case "pulse"
                                                getWN_PPos(zwires, ZFlag, dnowires, CInt(convnum(temparray2(1))), .PPosn, .WireNo)
                                            ' "wire 3 center 1 0" names a 1-based wire and a place
                                            ' on it: center and any unknown word give 50, end1
                                            ' gives 0 and end2 gives 100. For both keyword forms
                                            ' the magnitude and phase are read from tokens 3 and
                                            ' 4. With fewer than five tokens the source is 1 at
                                            ' phase 0.
                                            Case "wire"
                                                .WireNo = CInt(convnum(temparray2(1)))
                                                Select Case temparray2(2).ToLower
                                                    Case "center"
                                                        .PPosn = 50
                                                    Case "end1"
                                                        .PPosn = 0
                                                    Case "end2"
                                                        .PPosn = 100
                                                    Case Else
                                                        .PPosn = 50
                                                End Select
                                        End Select
                                        If UBound(temparray2) < 4 Then
                                            .Magn = 1
                                            .Phase = 0
                                        Else
                                            .Magn = convnum(temparray2(3))
                                            .Phase = convnum(temparray2(4))
                                        End If
                                    End If
                                    currents += 1
                                    If currents = Dnosources Then currentg = 3
                                End With
                            End If
                        Case 3 'no of loads
                            ' Val reads the leading number, so text gives 0 loads. With no loads,
                            ' a line of more than two tokens is kept as a comment, and later lines
                            ' go to the comments.
                            DNoloads = CInt(Val(temparray2(0)))
                            If DNoloads > 0 Then
                                ReDim zloads(DNoloads)
                                currentg = 4
                                initdef(1, F_MHz)
                            Else 'ignore freq card
                                If UBound(temparray2) > 1 Then
                                    NumberofExtraC += 1
                                    ReDim Preserve ExtraC(NumberofExtraC)
                                    ExtraC(NumberofExtraC - 1) = readk
                                End If
                                currentg = 6
                            End If
                        Case 4 'loads
                            If isDefine(templine) Then
                                addvar(getLHS(templine), Eval(getRHS(templine)))
                            Else
                                ' "laplace" switches to Laplace mode for the following lines,
                                ' while "wire" or "pulse" starts a component load on this line.
                                ' Any other first token switches to impedance mode without storing
                                ' this line as a load.
                                Select Case temparray2(0).ToLower
                                    Case "laplace"
                                        LapFlag = True
                                        currentg = 5
                                    Case "wire", "pulse"
                                        With zloads(currentl)
                                            If temparray2(0).ToLower = "pulse" Then
                                                getWN_PPos(zwires, ZFlag, dnowires, CInt(temparray2(1)), .PPosn, .WireNo)
                                            Else
                                                .WireNo = CInt(temparray2(1))
                                                Select Case temparray2(2).ToLower
                                                    Case "center"
                                                        .PPosn = 50
                                                    Case "end1"
                                                        ' 0 would put the load on every pulse: take the wire's first pulse.
                                                        getWN_PPos(zwires, ZFlag, dnowires, getPNUM(zwires, ZFlag, dnowires, 0, .WireNo), .PPosn, .WireNo)
                                                    Case "end2"
                                                        .PPosn = 100
                                                    Case Else
                                                        .PPosn = 50
                                                End Select
                                            End If
                                            Dim lQ As Double = 0.0
                                            Dim lRES As Double = 0.0
                                            Dim lIND As Double = 0.0
                                            Dim lCAP As Double = 0.0
                                            ' From token 3 on, each unit word takes its value from
                                            ' the token before it. "wire 2 center 47 pf 1.2 uh
                                            ' q=200" gives C = 4.7E-11, L = 1.2E-6 and Q = 200.
                                            ' Plain f and h mean farads and henries, and ohms
                                            ' gives R.
                                            For ia As Integer = 3 To UBound(temparray2)
                                                Dim unit As String = temparray2(ia).ToLower
                                                Select Case unit
                                                    Case "pf", "f"
                                                        If temparray2(ia).ToLower = "pf" Then
                                                            lCAP = Val(temparray2(ia - 1)) * 0.000000000001
                                                        Else
                                                            lCAP = Val(temparray2(ia - 1))
                                                        End If
                                                    Case "nh", "uh", "h"
                                                        Select Case unit
                                                            Case "nh"
                                                                lIND = Val(temparray2(ia - 1)) * 0.000000001
                                                            Case "uh"
                                                                lIND = Val(temparray2(ia - 1)) * 0.000001
                                                            Case Else
                                                                lIND = Val(temparray2(ia - 1))
                                                        End Select
                                                    Case "ohms"
                                                        lRES = Val(temparray2(ia - 1))
                                                    Case Else 'handle Q here
                                                        ' The token was lower-cased, so Q=200 and q=200 both
                                                        ' match, and the ordinal comparison avoids culture
                                                        ' rules.
                                                        If unit.StartsWith("q=", StringComparison.Ordinal) Then
                                                            lQ = Val(unit.Substring(2))
                                                        End If
                                                End Select
                                            Next
                                            ' Resistance only becomes type 4, R + jX with X = 0.
                                            ' Capacitance without inductance becomes type 0, a
                                            ' series RLC with the given R and L at 0.
                                            If lIND = 0.0 Then
                                                If lCAP = 0.0 Then
                                                    'only res:
                                                    .Ltype = 4
                                                    .SOrder = 0
                                                    ReDim .SCoeffs(.SOrder)
                                                    .Resistance = lRES
                                                    .Reactance = 0.0
                                                Else ' capacitance, no inductance
                                                    .Ltype = 0
                                                    .SOrder = 0
                                                    ReDim .SCoeffs(.SOrder)
                                                    .Resistance = lRES
                                                    .Inductance = 0.0
                                                    .Capacitance = lCAP
                                                End If
                                            Else
                                                ' Series LR: with a Q, R = 2*pi*f*L / Q replaces any
                                                ' ohms value. At 14 MHz with L = 1.2E-6 the
                                                ' reactance is about 105.6 ohms, so Q 200 gives R of
                                                ' about 0.53.
                                                If lCAP = 0.0 Then ' no capacitance = series LR
                                                    If lQ > 0 Then
                                                        lRES = 2 * Math.PI * F_MHz * 1000000 * lIND / lQ
                                                    End If
                                                    .Ltype = 0
                                                    .SOrder = 0
                                                    ReDim .SCoeffs(.SOrder)
                                                    .Resistance = lRES
                                                    .Inductance = lIND
                                                    .Capacitance = 0.0
                                                Else 'LCR
                                                    ' L together with C becomes type 1 with R = 2*pi*f*L
                                                    ' * Q, which is about 21100 ohms for the same L and
                                                    ' Q 200. Without a Q, the given ohms value is
                                                    ' transformed to (2*pi*f*L)^2 / R, so 10 ohms
                                                    ' becomes about 1114.
                                                    If lQ > 0 Then
                                                        lRES = 2 * Math.PI * F_MHz * 1000000 * lIND * lQ
                                                    Else
                                                        lRES = (2 * Math.PI * F_MHz * 1000000 * lIND) ^ 2 / lRES
                                                    End If
                                                    .Ltype = 1
                                                    .SOrder = 0
                                                    ReDim .SCoeffs(.SOrder)
                                                    .Resistance = lRES
                                                    .Inductance = lIND
                                                    .Capacitance = lCAP
                                                End If
                                            End If
                                            currentl += 1
                                            ' After the declared number of loads, the remaining
                                            ' lines become comments.
                                            If currentl = DNoloads Then
                                                currentg = 6
                                            End If
                                        End With
                                    Case Else
                                        LapFlag = False
                                        currentg = 5
                                End Select
                            End If
                        Case 5 'impedance or Laplace loads
                            With zloads(currentl)
                                ' In impedance mode every line is a type 4 load. A numeric first
                                ' token is a pulse number followed by R and an optional X, and
                                ' "pulse n R X" is the same with a keyword. Any other keyword
                                ' takes a wire number and a place, as for sources, with R and X in
                                ' tokens 3 and 4.
                                If Not LapFlag Then
                                    .Ltype = 4
                                    If IsNumeric(temparray2(0)) Then
                                        getWN_PPos(zwires, ZFlag, dnowires, CInt(temparray2(0)), .PPosn, .WireNo)
                                        If UBound(temparray2) < 2 Then
                                            .Resistance = Val(temparray2(1))
                                            .Reactance = 0
                                        Else
                                            .Resistance = Val(temparray2(1))
                                            .Reactance = Val(temparray2(2))
                                        End If
                                    Else
                                        Select Case temparray2(0).ToLower
                                            Case "pulse"
                                                getWN_PPos(zwires, ZFlag, dnowires, CInt(temparray2(1)), .PPosn, .WireNo)
                                                .Resistance = Val(temparray2(2))
                                                If UBound(temparray2) < 3 Then .Reactance = 0 Else .Reactance = Val(temparray2(3))
                                            Case Else
                                                .WireNo = CInt(temparray2(1))
                                                Select Case temparray2(2).ToLower
                                                    Case "center"
                                                        .PPosn = 50
                                                    Case "end1"
                                                        ' 0 would put the load on every pulse: take the wire's first pulse.
                                                        getWN_PPos(zwires, ZFlag, dnowires, getPNUM(zwires, ZFlag, dnowires, 0, .WireNo), .PPosn, .WireNo)
                                                    Case "end2"
                                                        .PPosn = 100
                                                    Case Else
                                                        .PPosn = 50
                                                End Select
                                                If UBound(temparray2) < 4 Then
                                                    .Resistance = Val(temparray2(3))
                                                    .Reactance = 0
                                                Else
                                                    .Resistance = Val(temparray2(3))
                                                    .Reactance = Val(temparray2(4))
                                                End If
                                        End Select
                                        .SOrder = 0
                                    End If
                                Else
                                    ' Laplace loads give numerator and denominator coefficients of a rational function in s
                                    .Ltype = -2
                                    ' For pulse and wire lines, the next two raw lines of the file
                                    ' hold the numerator and denominator coefficients. They are
                                    ' read here directly, so the main loop never sees them. SOrder
                                    ' is the larger of the two upper bounds, and the shorter list
                                    ' is padded with zeros: "1 0.5" over "1 2 3" gives SOrder 2
                                    ' and numerators 1, 0.5 and 0.
                                    Select Case temparray2(0).ToLower
                                        Case "pulse"
                                            getWN_PPos(zwires, ZFlag, dnowires, CInt(temparray2(1)), .PPosn, .WireNo)
                                            Dim numord, denord As Integer
                                            Dim numstr, denstr As String
                                            numstr = LineInput(1)
                                            numord = UBound(parsestring(numstr))
                                            denstr = LineInput(1)
                                            denord = UBound(parsestring(denstr))
                                            If denord > numord Then
                                                .SOrder = denord
                                                ReDim .SCoeffs(.SOrder)
                                            Else
                                                .SOrder = numord
                                                ReDim .SCoeffs(.SOrder)
                                            End If
                                            temparray2 = parsestring(numstr)
                                            For i As Integer = 0 To .SOrder
                                                If i <= numord Then
                                                    .SCoeffs(i).Numerator = Val(temparray2(i))
                                                Else
                                                    .SCoeffs(i).Numerator = 0.0
                                                End If
                                            Next
                                            temparray2 = parsestring(denstr)
                                            For i As Integer = 0 To .SOrder
                                                If i <= denord Then
                                                    .SCoeffs(i).Denominator = Val(temparray2(i))
                                                Else
                                                    .SCoeffs(i).Denominator = 0.0
                                                End If
                                            Next
                                        Case "wire"
                                            .WireNo = CInt(temparray2(1))
                                            Select Case temparray2(2).ToLower
                                                Case "center"
                                                    .PPosn = 50
                                                Case "end1"
                                                    ' 0 would put the load on every pulse: take the wire's first pulse.
                                                    getWN_PPos(zwires, ZFlag, dnowires, getPNUM(zwires, ZFlag, dnowires, 0, .WireNo), .PPosn, .WireNo)
                                                Case "end2"
                                                    .PPosn = 100
                                                Case Else
                                                    .PPosn = 50
                                            End Select
                                            Dim numord, denord As Integer
                                            Dim numstr, denstr As String
                                            numstr = LineInput(1)
                                            numord = UBound(parsestring(numstr))
                                            denstr = LineInput(1)
                                            denord = UBound(parsestring(denstr))
                                            If denord > numord Then
                                                .SOrder = denord
                                                ReDim .SCoeffs(.SOrder)
                                            Else
                                                .SOrder = numord
                                                ReDim .SCoeffs(.SOrder)
                                            End If
                                            temparray2 = parsestring(numstr)
                                            For i As Integer = 0 To .SOrder
                                                If i <= numord Then
                                                    .SCoeffs(i).Numerator = Val(temparray2(i))
                                                Else
                                                    .SCoeffs(i).Numerator = 0.0
                                                End If
                                            Next
                                            temparray2 = parsestring(denstr)
                                            For i As Integer = 0 To .SOrder
                                                If i <= denord Then
                                                    .SCoeffs(i).Denominator = Val(temparray2(i))
                                                Else
                                                    .SCoeffs(i).Denominator = 0.0
                                                End If
                                            Next
                                        ' Otherwise the first token is a pulse and the second the
                                        ' order, followed by order + 1 raw lines, each holding one
                                        ' numerator and one denominator coefficient.
                                        Case Else
                                            getWN_PPos(zwires, ZFlag, dnowires, CInt(temparray2(0)), .PPosn, .WireNo)
                                            .SOrder = CInt(temparray2(1))
                                            ReDim .SCoeffs(.SOrder)
                                            For i As Integer = 0 To .SOrder
                                                readk = LineInput(1)
                                                temparray2 = parsestring(readk)
                                                .SCoeffs(i).Numerator = Val(temparray2(0))
                                                .SCoeffs(i).Denominator = Val(temparray2(1))
                                            Next
                                    End Select
                                End If
                                ' Each line handled in this state counts as one load, and after
                                ' DNoloads of them the rest of the file becomes comments.
                                currentl += 1
                                If currentl = DNoloads Then
                                    currentg = 6
                                End If
                            End With
                        ' Everything after the load section is kept verbatim, including its
                        ' comment text.
                        Case Else
                            NumberofExtraC += 1
                            ReDim Preserve ExtraC(NumberofExtraC)
                            ExtraC(NumberofExtraC - 1) = readk
                    End Select
                End If
            Loop
        Catch ex As Exception
            ' On any exception the message is shown and MyAntenna is left as it was, since nothing
            ' has been copied into it yet.
            MsgBox(ex.Message)
            retbool = False
        End Try
        FileClose(1)
        'Process this file.
        If retbool Then
            With MyAntenna
                .FrequencyM = F_MHz ' Antenna freq
                .NumComments = NumberofExtraC
                ReDim .Comments(NumberofExtraC)
                For i As Integer = 0 To NumberofExtraC - 1
                    .Comments(i) = ExtraC(i)
                Next
                .Env.FreeSpaceFlag = ZFlag : .Env.NumMedia = 0
                ' Mirroring works on the wires as read. Each wire lying wholly at Y >= 0 is
                ' reflected in Y, and the reflection is appended only when no wire already has the
                ' same end points in either direction. A wire on Y = 0 reflects onto itself and is
                ' not doubled. The For bound is evaluated once, so appended wires are not mirrored
                ' again.
                If movem Then 'reflect wires in Y
                    For i As Integer = 0 To dnowires - 1
                        With zwires(i)
                            If .Y1 < 0 Or .Y2 < 0 Then
                            Else
                                temp_wire.X1 = .X1
                                temp_wire.Y1 = -.Y1
                                temp_wire.Z1 = .Z1
                                temp_wire.X2 = .X2
                                temp_wire.Y2 = -.Y2
                                temp_wire.Z2 = .Z2
                                Dim checkm As Boolean = False
                                For j As Integer = 0 To dnowires - 1
                                    If temp_wire.X1 = zwires(j).X1 And temp_wire.Y1 = zwires(j).Y1 And temp_wire.Z1 = zwires(j).Z1 And temp_wire.X2 = zwires(j).X2 And temp_wire.Y2 = zwires(j).Y2 And temp_wire.Z2 = zwires(j).Z2 Then
                                        checkm = True
                                    End If
                                    If temp_wire.X1 = zwires(j).X2 And temp_wire.Y1 = zwires(j).Y2 And temp_wire.Z1 = zwires(j).Z2 And temp_wire.X2 = zwires(j).X1 And temp_wire.Y2 = zwires(j).Y1 And temp_wire.Z2 = zwires(j).Z1 Then
                                        checkm = True
                                    End If
                                Next
                                If Not checkm Then 'then we have a singular piece of new wire.
                                    dnowires += 1 'new wire no after copy
                                    ReDim Preserve zwires(dnowires)
                                    zwires(dnowires - 1).Ntag = dnowires + 1
                                    zwires(dnowires - 1).Nsegs = .Nsegs
                                    zwires(dnowires - 1).X1 = .X1
                                    zwires(dnowires - 1).Y1 = -.Y1
                                    zwires(dnowires - 1).Z1 = .Z1
                                    zwires(dnowires - 1).X2 = .X2
                                    zwires(dnowires - 1).Y2 = -.Y2
                                    zwires(dnowires - 1).Z2 = .Z2
                                    zwires(dnowires - 1).Rad = .Rad
                                    'duplicate sources on the reflected wire.
                                    For j As Integer = 0 To Dnosources - 1
                                        If zsources(j).WireNo = i + 1 Then
                                            If ((.Y1 = 0) And (zsources(j).PPosn = 0)) Or ((.Y2 = 0) And (zsources(j).PPosn = 100)) Then
                                                'source sits on the mirror plane
                                            Else
                                                ReDim Preserve zsources(Dnosources + 1)
                                                zsources(Dnosources) = zsources(j)
                                                'set source to new wire
                                                zsources(Dnosources).WireNo = dnowires
                                                'update no sources var
                                                Dnosources += 1
                                            End If
                                        End If
                                    Next
                                    ' Loads follow the same rule as sources, including the sharing
                                    ' of a load that sits at an end lying on Y = 0.
                                    For j As Integer = 0 To DNoloads - 1
                                        If zloads(j).WireNo = i + 1 Then
                                            If ((.Y1 = 0) And (zloads(j).PPosn = 0)) Or ((.Y2 = 0) And (zloads(j).PPosn = 100)) Then
                                                'load sits on the mirror plane
                                            Else
                                                ReDim Preserve zloads(DNoloads + 1)
                                                zloads(DNoloads) = zloads(j)
                                                'set load to new wire
                                                zloads(DNoloads).WireNo = dnowires
                                                'update no loads var
                                                DNoloads += 1
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End With
                    Next i
                End If

                ' The local counts become the model's counts, and each array gets one spare slot.
                ' totalsegs must run after the wires are copied.
                .Geom.NoWires = dnowires
                ReDim .Geom.Wires(.Geom.NoWires)
                For i As Integer = 0 To dnowires - 1
                    .Geom.Wires(i) = zwires(i)
                Next i
                .Geom.NoSegments = totalsegs()

                'Sources
                .NumSources = Dnosources
                ReDim .Sources(.NumSources)
                For j As Integer = 0 To Dnosources - 1
                    .Sources(j) = zsources(j) 'copy data to ant file
                Next

                'loads
                .NumLoads = DNoloads
                ReDim .Loads(.NumLoads)
                For j As Integer = 0 To DNoloads - 1
                    .Loads(j) = zloads(j)
                    ' A Laplace load gets a freshly allocated coefficient array, filled element by
                    ' element, so the model's load ends up with its own array rather than the one
                    ' held by zloads.
                    If .Loads(j).Ltype = -2 Then
                        ReDim .Loads(j).SCoeffs(.Loads(j).SOrder)
                        For i As Integer = 0 To .Loads(j).SOrder
                            .Loads(j).SCoeffs(i) = zloads(j).SCoeffs(i)
                        Next
                    End If
                Next

                ' A recognised material appends a type 5 load on WireNo 0 and PPosn 0, which
                ' savenec writes as a tag 0 LD 5 card covering every wire. The spare slot left by
                ' the ReDim above receives it, and ReDim Preserve then restores a spare.
                If CondO <> 0.0 Then
                    .Loads(.NumLoads).Ltype = 5
                    .Loads(.NumLoads).WireNo = 0
                    .Loads(.NumLoads).PPosn = 0
                    .Loads(.NumLoads).Resistance = CondO
                    .NumLoads += 1
                    ReDim Preserve .Loads(.NumLoads)
                End If
            End With
        End If
        parseAntfile = retbool
    End Function


    ''' <summary>
    ''' Tests the first tlen characters of Stin, or the whole of a shorter token. Example: "50".
    ''' </summary>
    Private Function BeginsWithNum(ByVal Stin As String, ByVal tlen As Integer) As Boolean
        Return IsNumeric(Left(Stin, tlen))
    End Function

    ''' <summary>
    ''' Turns a segment number into a position from 0 to 100 along a wire. With midflg True the
    ''' segment's centre is used, so segment 1 of 10 gives 5 and segment 10 gives 95. Segment 0
    ''' would give -0.5 and is clamped to 0.
    ''' </summary>
    Private Function getpposn(ByVal seg As Integer, ByVal noseg As Integer, ByVal midflg As Boolean) As Double
        Dim middle As Double
        'returns ppos of a source or load
        If midflg Then middle = seg - 0.5 Else middle = seg
        If middle < 0 Then middle = 0
        Return (100 * middle / noseg)
    End Function

    ''' <summary>
    ''' Returns the index of the wire that holds absolute segment seg, counting through the wires
    ''' in order, and makes seg the segment's number on that wire. Past the last wire it raises.
    ''' </summary>
    Private Function Seg2Idx(ByRef myw() As Wire, ByRef seg As Integer) As Integer
        Dim i As Integer = 0
        While seg > myw(i).Nsegs
            seg -= myw(i).Nsegs
            i += 1
        End While
        Return i
    End Function
    ''' <summary>
    ''' Returns -1 for tag 0, the first wire index carrying a non-zero tag, or -2 when no wire does.
    ''' Unfilled slots keep tag 0, so only wires read before the calling card can match.
    ''' </summary>
    Private Function Tag2Idx(ByRef myw() As Wire, ByVal tag As Integer) As Integer
        Dim i As Integer
        Dim retidx As Integer = -2
        Dim nw As Integer = UBound(myw)

        If tag <> 0 Then
            For i = 0 To nw
                If myw(i).Ntag = tag Then
                    retidx = i
                    Exit For
                End If
            Next
        Else
            retidx = -1
        End If
        Return retidx
    End Function

    ''' <summary>
    ''' Maps a 1-based wire number to its GW tag, and 0 or less gives 0, the whole-structure tag.
    ''' </summary>
    Public Function WireNo2Tag(ByVal WN As Integer) As Integer
        If WN > 0 Then
            Return MyAntenna.Geom.Wires(WN - 1).Ntag
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inverse of getpposn: the position as a fraction of the segment count, rounded up, with at
    ''' least 1. PPosn 0 on 15 segments gives 1, 50 gives 8 and 100 gives 15.
    ''' </summary>
    Public Function getseg(ByVal ppos As Double, ByVal noseg As Integer) As Integer
        ' returns a seg no for a source or load
        getseg = Math.Ceiling(ppos * noseg / 100)
        If getseg = 0 Then getseg = 1
    End Function

    ''' <summary>
    ''' Sums segments over the first NoWires wires of MyAntenna, so it reflects the model only after
    ''' NoWires and the wire array are both set.
    ''' </summary>
    Public Function totalsegs() As Integer
        Return sumsegs(MyAntenna.Geom.Wires, MyAntenna.Geom.NoWires)
    End Function

    ''' <summary>
    ''' Only the first nw entries are summed, so the spare slot at the end of each wire array is
    ''' ignored.
    ''' </summary>
    Public Function sumsegs(ByVal mw() As Wire, ByVal nw As Integer) As Integer
        Dim temp As Integer = 0
        For i As Integer = 0 To nw - 1
            temp += mw(i).Nsegs
        Next
        Return temp
    End Function

    ''' <summary>
    ''' A non-zero remainder counts as odd, so negative odd numbers also pass unchanged. autoseg
    ''' passes a Double, which VB rounds to the nearest Integer, with halves going to even, before
    ''' the test: 2.5 arrives as 2 and returns 3.
    ''' </summary>
    Public Function MakeOdd(ByVal numin As Integer) As Integer
        If (numin Mod 2) Then
            'Its Odd
            MakeOdd = numin
        Else
            MakeOdd = numin + 1
        End If
    End Function
    ''' <summary>
    ''' Odd numbers go up by one, so 7 gives 8 and 6 stays 6.
    ''' </summary>
    Public Function MakeEven(ByVal numin As Integer) As Integer
        If (numin Mod 2) Then
            'Its Odd
            MakeEven = numin + 1
        Else
            MakeEven = numin
        End If
    End Function

    ''' <summary>
    ''' Straight-line distance between the two end points, in the coordinate units of the wire.
    ''' </summary>
    Public Function wlength(ByVal mw As Wire) As Double
        With mw
            Return (Math.Sqrt((.X2 - .X1) ^ 2 + (.Y2 - .Y1) ^ 2 + (.Z2 - .Z1) ^ 2))
        End With
    End Function

    ''' <summary>
    ''' DS sets the segments per wavelength, so each wire's count is length * DS / wavelength. The
    ''' count is made even with a floor of 2 when Mini is True, and otherwise odd with a floor of 1.
    ''' parseYWfile passes 40 with Mini False.
    ''' </summary>
    Public Sub autoseg(ByRef wrs() As Wire, ByVal numW As Integer, ByVal fr As Double, ByVal Mini As Boolean, ByVal DS As Integer)
        'wavelength in metres
        Dim w As Double = SoL / fr
        'segments per metre
        Dim segspermetre As Double = DS / w
        ' set to even Numsegs if Mini is true, otherwise odd.
        For i As Integer = 0 To numW - 1
            With wrs(i)
                If Mini Then
                    .Nsegs = MakeEven(wlength(wrs(i)) * segspermetre)
                    If .Nsegs < 2 Then .Nsegs = 2
                Else
                    .Nsegs = MakeOdd(wlength(wrs(i)) * segspermetre)
                    If .Nsegs < 1 Then .Nsegs = 1
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Single-wire form of autoseg with the same rounding and floors. parseAntfile calls it with 20
    ''' and Mini True while wires are being read, before the wire array is complete.
    ''' </summary>
    Public Sub autoseg(ByRef wr As Wire, ByVal fr As Double, ByVal Mini As Boolean, ByVal DS As Integer)
        Dim w As Double = SoL / fr
        'segments per metre
        Dim segspermetre As Double = DS / w
        ' set to even Numsegs if Mini is true, otherwise odd.

        With wr
            If Mini Then
                .Nsegs = MakeEven(wlength(wr) * segspermetre)
                If .Nsegs < 2 Then .Nsegs = 2
            Else
                .Nsegs = MakeOdd(wlength(wr) * segspermetre)
                If .Nsegs < 1 Then .Nsegs = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps the same material words as parseYWfile to the value stored in a type 5 load. An unknown
    ''' word gives 0, which both callers treat as no conductor load.
    ''' </summary>
    Public Function Getcond(ByVal stin As String) As Double
        Dim rtvar As Double = 0.0
        Select Case stin.ToLower
            Case "copper"
                rtvar = 58001276
            Case "silver"
                rtvar = 62900000
            Case "aluminium"
                rtvar = 37700000
            Case "6063-t832"
                rtvar = 30800000
            Case "6061-t6"
                rtvar = 24900000
            Case "brass"
                rtvar = 15600000
            Case "phosphor"
                rtvar = 9090000
            Case "steel"
                rtvar = 1390000
            Case Else
                rtvar = 0.0
        End Select
        Return rtvar
    End Function

End Module
