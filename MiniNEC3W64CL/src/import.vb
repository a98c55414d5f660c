' Reads a text antenna description made of two-letter cards into the shared MyAntenna model, and
' provides helpers for wire, segment and unit conversions. parsefile first calls countcard once
' per card type to size the model's arrays. It then registers unit names with the expression
' parser and reads the file line by line, dispatching on the card name. After a successful read it
' applies the geometry scale and finishes frequency-dependent loads. EX and LD cards locate wires
' through Tag2Idx and Seg2Idx and store positions as percentages from getpposn. countcard and
' parsefile both use file number 1, so their calls must not overlap.
Option Strict On

Imports System
Imports System.IO
Module import


	''' <summary>
	''' Swaps the local decimal separator held in mydecimal for "."; D2C below does the reverse. An
	''' empty string is returned unchanged.
	''' </summary>
	Function C2D(ByVal snumin As String) As String
		If snumin <> "" Then
			Return snumin.Replace(mydecimal, ".")
		Else
			Return snumin
		End If
	End Function
	Function D2C(ByVal snumin As String) As String
		If snumin <> "" Then
			Return snumin.Replace(".", mydecimal)
		Else
			Return snumin
		End If
	End Function
	''' <summary>
	''' Returns how many lines of fn begin with cardtype, which must be passed in uppercase because
	''' only the line is uppercased. Lines shorter than two characters are skipped. On a read error
	''' the message is shown and the count so far is returned.
	''' </summary>
	Function countcard(ByVal fn As String, ByVal cardtype As String) As Integer
		Dim count As Integer = 0
		Dim temps As String = ""
		If fn <> "" Then
			Try
				FileOpen(1, fn, OpenMode.Input)
				While Not EOF(1)
					temps = LineInput(1)
					If Len(temps) > 1 Then
						' Any case matches, as parsefile accepts card names in any case.
						If temps.Substring(0, 2).ToUpper = cardtype Then
							count += 1
						End If
					End If
				End While
			Catch ex As Exception
				Msgbox(ex.Message)
			End Try
			' Placed after the Try block, so the file is also closed when reading fails.
			FileClose(1)
		End If
		Return count
	End Function 'Count Cards
	Dim gotdata As Boolean = False
	''' <summary>
	''' Rebuilds MyAntenna from fn and returns False if any card raised. The model then keeps
	''' whatever was read before the failure, and the scale and load adjustments after the loop are
	''' skipped.
	''' </summary>
	Function parsefile(ByVal fn As String) As Boolean
		Dim temps As String = "", cardname As String = ""
		Dim chopstr() As String
		Dim okflg As Boolean = True
		With MyAntenna
			'Reset defaults
			.Freqs.StartFrequencyM = 0 'to trigger default in get values.
			' Each count is used as the upper bound, so every array gets one slot more than its
			' matching lines and still has one element when there are none.
			ReDim .Comments(countcard(fn, "CM") + countcard(fn, "CE"))
			.NumComments = 0
			.Env.FreeSpaceFlag = 1
			ReDim .Geom.Wires(countcard(fn, "GW"))
			.Geom.NoWires = 0
			.Geom.NoSegments = 0
			Dim geoscale As Double = 1.0#
			.NumSources = 0
			ReDim .Sources(countcard(fn, "EX"))
			.NumLoads = 0
			ReDim .Loads(countcard(fn, "LD"))
			.NumRP = 0
			ReDim .RP(countcard(fn, "RP"))
			.NumNF = 0
			ReDim .NEH(countcard(fn, "NE") + countcard(fn, "NH"))
			'initialise aglebraic parser
			Call initdef(1.0#, 299.792458)
			'Add metric scale addition
			AddVar("mm", 0.001)
			' Unit names are registered as parser variables holding their scale factors, e.g. "in"
			' holds 0.0254.
			AddVar("cm", 0.01)
			AddVar("in", 0.0254)
			AddVar("ft", 0.30479999999999996)
			AddVar("pf", 0.000000000001)
			AddVar("nf", 0.000000001)
			AddVar("uf", 0.000001)
			AddVar("nh", 0.000000001)
			AddVar("uh", 0.000001)
			.Env.FreeSpaceFlag = 1
			Try
				' File number 1 is free again here because each countcard call above has closed
				' it.
				FileOpen(1, fn, OpenMode.Input)
				While Not EOF(1)
					temps = LineInput(1)
					' Dispatch uses ftemps, which has comments stripped and is lowercased. temps
					' keeps the raw text for comment cards and load labels.
					Dim ftemps As String = StripComment(temps).ToLower
					'first two chars cardtype presumed to be always uppercase, if not header lines.
					If Len(ftemps) > 3 Then
						' "CM hello" becomes "CM  hello", so Substring(2) below stores "  hello".
						temps = temps.Insert(2, " ") 'this is put in to put where Var name Comments should be.
						chopstr = parsestring(ftemps)
						cardname = chopstr(0)
						Select Case cardname.ToUpper

							Case "CM", "CE"
								.Comments(.NumComments) = temps.Substring(2)
								.NumComments += 1
							Case "SY" 'parse equations into vars, put this first and require SY defs before use.
								chopstr = parsestring(ftemps.Substring(2), ",")
								For i = 0 To UBound(chopstr)
									AddVar(getLHS(chopstr(i)), Eval(getRHS(chopstr(i))))
								Next
							Case "GE"
								' A zero in field 1 selects free space; any other value sets the
								' ground flag.
								If CInt(chopstr(1)) = 0 Then
									.Env.FreeSpaceFlag = 1
								Else
									.Env.FreeSpaceFlag = -1
								End If
							Case "GN"
								' Type -1 gives free space with no media. Types 0 and 2 build one
								' medium from fields 2, 5 and 6. Type 1 sets the ground flag with
								' no media.
								Select Case CInt(chopstr(1))
									Case -1
										.Env.FreeSpaceFlag = 1
										.Env.NumMedia = 0
									Case 0, 2
										.Env.FreeSpaceFlag = -1
										.Env.NumMedia = 1
										' This allocates indices 0 and 1. GD writes index 1, so it
										' relies on a preceding GN 0 or GN 2 (finite ground) card.
										ReDim MyAntenna.Env.EMedia(1) 'only use first for first pass
										.Env.EMedia(0).NumRad = CInt(chopstr(2))
										.Env.EMedia(0).RDC = convnum(chopstr(5))
										.Env.EMedia(0).Cond = convnum(chopstr(6))
										.Env.EMedia(0).Height = 0
										' With more than seven fields, fields 7 and 8 are also
										' read, and BoundaryType becomes 2.
										If UBound(chopstr) > 6 Then
											.Env.EMedia(0).XorR = convnum(chopstr(7))
											.Env.EMedia(0).RadRad = convnum(chopstr(8))
											.Env.BoundaryType = 2
										End If
									Case 1
										.Env.FreeSpaceFlag = -1
										.Env.NumMedia = 0
								End Select
								' Whatever the branch above set, the final flag depends only on
								' whether the type is -1, including for types not listed there.
								If CInt(chopstr(1)) = -1 Then
									.Env.FreeSpaceFlag = 1
								Else
									.Env.FreeSpaceFlag = -1
								End If
							Case "GD"
								'assume first second medium is the one, up to 5 overwritten if repeated.
								.Env.NumMedia = 2
								.Env.EMedia(1).RDC = convnum(chopstr(5))
								.Env.EMedia(1).Cond = convnum(chopstr(6))
								If UBound(chopstr) > 6 Then
									.Env.EMedia(1).Height = convnum(chopstr(7))
								Else
									.Env.EMedia(1).Height = 0
								End If
							Case "GS"
								' Only the last GS factor is kept. It is applied to every wire
								' after the loop, so GS may come before or after the GW cards.
								geoscale = convnum(chopstr(3))

							Case "GW"
								' Fills the next free wire slot from fields for the tag, segment
								' count, two end points and radius. An odd count is rounded up, so
								' 5 becomes 6, and NoSegments sums the rounded counts.
								With .Geom.Wires(MyAntenna.Geom.NoWires)
									.Ntag = CInt(convnum(chopstr(1)))
									.Nsegs = MakeEven(CInt(convnum(chopstr(2))))
									.X1 = convnum(chopstr(3))
									.Y1 = convnum(chopstr(4))
									.Z1 = convnum(chopstr(5))
									.X2 = convnum(chopstr(6))
									.Y2 = convnum(chopstr(7))
									.Z2 = convnum(chopstr(8))
									.Rad = convnum(chopstr(9))
									MyAntenna.Geom.NoWires += 1
									MyAntenna.Geom.NoSegments += .Nsegs
								End With
							Case "EX"
								' Only type 0 excitations are imported. With tag 0 the segment number
								' is absolute; a tag that matches no wire is dropped silently.
								If CInt(chopstr(1)) = 0 Then
									Dim wno As Integer = Tag2Idx(.Geom.Wires, CInt(chopstr(2)))
									Dim exseg As Integer = CInt(chopstr(3))
									' Seg2Idx takes exseg by reference, so afterwards exseg is the
									' segment number on the found wire, which is what getpposn
									' needs.
									If wno = -1 Then wno = Seg2Idx(.Geom.Wires, exseg)
									If wno >= 0 Then
										' WireNo is stored 1-based; WireNo2Tag undoes this offset.
										.Sources(.NumSources).WireNo = wno + 1
										.Sources(.NumSources).PPosn = getpposn(exseg, .Geom.Wires(wno).Nsegs, True)
										' The real and imaginary parts become magnitude and phase
										' in degrees, e.g. 3 and 4 give 5 and about 53.13.
										If UBound(chopstr) = 5 Then
											'real and imaginary in fields 4 and 5
											.Sources(.NumSources).Magn = Math.Sqrt(convnum(chopstr(4)) ^ 2.0 + convnum(chopstr(5)) ^ 2.0)
											.Sources(.NumSources).Phase = Math.Atan2(convnum(chopstr(5)), convnum(chopstr(4))) * 180 / Math.PI
										Else
											'real and imaginary in fields 5 and 6
											.Sources(.NumSources).Magn = Math.Sqrt(convnum(chopstr(5)) ^ 2.0 + convnum(chopstr(6)) ^ 2.0)
											.Sources(.NumSources).Phase = Math.Atan2(convnum(chopstr(6)), convnum(chopstr(5))) * 180 / Math.PI
										End If
										.NumSources += 1
									End If 'wno check
								End If 'type check
							Case "FR"
								' The step in field 6 is read only for more than one frequency.
								' StartFrequencyM stays 0 until an FR card is read, and the LD
								' type 6 handling tests it for that reason.
								.Freqs.NumFreq = CInt(chopstr(2))
								.Freqs.StartFrequencyM = convnum(chopstr(5))
								If .Freqs.NumFreq > 1 Then
									.Freqs.DelFreqM = convnum(chopstr(6))
								End If
							Case "LD"
								.Loads(.NumLoads).Comment = GetComment(temps) 'temps NOT ftemps!!!
								Dim wirno As Integer = Tag2Idx(.Geom.Wires, CInt(chopstr(2)))
								' A zero or unknown tag leaves WireNo 0, unless the segment lookup
								' below sets it.
								If wirno < 0 Then
									.Loads(.NumLoads).WireNo = 0
								Else
									.Loads(.NumLoads).WireNo = wirno + 1
								End If
								' Segment 0 stores position 0 without a wire lookup.
								If CInt(chopstr(3)) <> 0 Then
									' With tag 0 the segment number is absolute. A nonzero segment
									' with an unknown tag indexes Wires(-2). That raises, and the
									' catch below aborts the import.
									Dim ldseg As Integer = CInt(chopstr(3))
									If wirno = -1 Then wirno = Seg2Idx(.Geom.Wires, ldseg) : .Loads(.NumLoads).WireNo = wirno + 1
									.Loads(.NumLoads).PPosn = getpposn(ldseg, .Geom.Wires(wirno).Nsegs, True)
								Else
									.Loads(.NumLoads).PPosn = 0
								End If
								' Types 0 to 3 share one field layout. Eight fields give R, L and
								' C, seven give R and L, six give only R, and fewer give zeros. A
								' type outside 0 to 7 adds nothing, so the next LD card reuses its
								' slot.
								Select Case CInt(chopstr(1))
									Case 0
										.Loads(.NumLoads).Ltype = 0
										.Loads(.NumLoads).SOrder = 0
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 7
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 6
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = 0
											Case 5
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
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
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 7
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 6
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = 0
											Case 5
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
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
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 7
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 6
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = 0
											Case 5
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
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
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 7
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 6
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = 0
											Case 5
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Inductance = 0
												.Loads(.NumLoads).Capacitance = 0
											Case Else
												.Loads(.NumLoads).Resistance = 0
												.Loads(.NumLoads).Inductance = 0
												.Loads(.NumLoads).Capacitance = 0
										End Select
										.NumLoads += 1
									' Type 4 takes a resistance and a reactance from fields 5 and
									' 6, each zero when absent.
									Case 4
										.Loads(.NumLoads).Ltype = 4
										.Loads(.NumLoads).SOrder = 0
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 6
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Reactance = convnum(chopstr(6))
											Case 5
												.Loads(.NumLoads).Resistance = convnum(chopstr(5))
												.Loads(.NumLoads).Reactance = 0
											Case Else
												.Loads(.NumLoads).Resistance = 0
												.Loads(.NumLoads).Reactance = 0
										End Select
										.NumLoads += 1
									Case 5
										.Loads(.NumLoads).Ltype = 5
										.Loads(.NumLoads).SOrder = 0
										ReDim .Loads(.NumLoads).SCoeffs(0)
										.Loads(.NumLoads).Resistance = convnum(chopstr(5))
										.Loads(.NumLoads).Reactance = 0
										.NumLoads += 1
									' Field 5 holds Q and field 6 the inductance. An explicit
									' nonzero frequency in field 8, or an FR card already read,
									' yields the final resistance and type 1. Otherwise the value
									' is computed for 1 MHz and type 6 is kept. The pass after the
									' loop then multiplies it by the start frequency in MHz, e.g.
									' by 14 for a later FR of 14, and sets type 1.
									Case 6 'simple conversion from Q to L/C for one frequency...
										.Loads(.NumLoads).Ltype = 6
										.Loads(.NumLoads).SOrder = 0
										'store old value
										Dim Qtemp = convnum(chopstr(5))
										Dim feqtemp = 0.0#
										ReDim .Loads(.NumLoads).SCoeffs(0)
										Select Case UBound(chopstr)
											Case 8
												If convnum(chopstr(8)) = 0.0# Then
													If .Freqs.StartFrequencyM <> 0.0# Then
														.Loads(.NumLoads).Resistance = 2.0 * Math.PI * .Freqs.StartFrequencyM * 1000000.0 * convnum(chopstr(6)) * Qtemp
														.Loads(.NumLoads).Ltype = 1 'series RL
													Else
														.Loads(.NumLoads).Resistance = 2.0 * Math.PI * 1000000.0 * convnum(chopstr(6)) * Qtemp
													End If
												Else
													feqtemp = convnum(chopstr(8))
													.Loads(.NumLoads).Resistance = 2.0 * Math.PI * convnum(chopstr(8)) * 1000000.0 * convnum(chopstr(6)) * Qtemp
													.Loads(.NumLoads).Ltype = 1
												End If
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 7
												If .Freqs.StartFrequencyM <> 0.0# Then
													.Loads(.NumLoads).Resistance = 2.0 * Math.PI * .Freqs.StartFrequencyM * 1000000.0 * convnum(chopstr(6)) * Qtemp
													.Loads(.NumLoads).Ltype = 1
												Else
													.Loads(.NumLoads).Resistance = 2.0 * Math.PI * 1000000.0 * convnum(chopstr(6)) * Qtemp
												End If
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = convnum(chopstr(7))
											Case 6
												If .Freqs.StartFrequencyM <> 0.0# Then
													.Loads(.NumLoads).Resistance = 2.0 * Math.PI * .Freqs.StartFrequencyM * 1000000.0 * convnum(chopstr(6)) * Qtemp
													.Loads(.NumLoads).Ltype = 1
												Else
													.Loads(.NumLoads).Resistance = 2.0 * Math.PI * 1000000.0 * convnum(chopstr(6)) * Qtemp
												End If
												.Loads(.NumLoads).Inductance = convnum(chopstr(6))
												.Loads(.NumLoads).Capacitance = 0
											' With fewer than seven fields the load becomes an
											' all-zero type 0, but it is still appended with the
											' conversion note.
											Case Else
												.Loads(.NumLoads).Ltype = 0
												.Loads(.NumLoads).Resistance = 0
												.Loads(.NumLoads).Inductance = 0
												.Loads(.NumLoads).Capacitance = 0
										End Select
										.Loads(.NumLoads).Comment &= " Converted from LD6 with Q = " & Qtemp.ToString
										If feqtemp <> 0.0# Then .Loads(.NumLoads).Comment &= " Specified F(MHZ) = " & feqtemp.ToString
										.NumLoads += 1
									Case 7
										.Loads(.NumLoads).Ltype = 2
										.Loads(.NumLoads).SOrder = 0
										ReDim .Loads(.NumLoads).SCoeffs(0)
										' Becomes an inductance-only type 2 load from the
										' permittivity in field 5 and the outer radius in field 6.
										' The wire's radius is used as the inner radius, or wire
										' 0's radius when the tag did not resolve.
										Dim DielPerm As Double = convnum(chopstr(5))
										Dim OutRad As Double = convnum(chopstr(6))
										Dim InnerR As Double
										If wirno < 0 Then
											InnerR = MyAntenna.Geom.Wires(0).Rad
										Else
											InnerR = MyAntenna.Geom.Wires(wirno).Rad
										End If
										' When the outer radius is not larger than the inner one,
										' no load is counted and the next LD card reuses the slot.
										' The test also keeps the logarithm's argument above 1.
										If OutRad > InnerR Then
											.Loads(.NumLoads).Inductance = 0.0000002 * (DielPerm * OutRad / InnerR) ^ (1 / 12) * (1 - 1 / DielPerm) * Math.Log(OutRad / InnerR)
											.Loads(.NumLoads).Resistance = 0
											.Loads(.NumLoads).Capacitance = 0
											.Loads(.NumLoads).Comment &= "Converted from LD7 with Diel = " & DielPerm.ToString & "  and Outer Radius = " & OutRad.ToString
											.NumLoads += 1
										End If
								End Select
								'end load loop
							Case "RP"
								.RP(.NumRP).ZeNum = CInt(chopstr(2))
								.RP(.NumRP).AzNum = CInt(chopstr(3))
								' Field 4 maps 1001 to AvgType 1 and 1002 to 2; any other value
								' gives 0.
								Select Case CInt(chopstr(4))
									Case 1001
										.RP(.NumRP).AvgType = 1
									Case 1002
										.RP(.NumRP).AvgType = 2
									Case Else
										.RP(.NumRP).AvgType = 0
								End Select
								.RP(.NumRP).ZeIni = convnum(chopstr(5))
								.RP(.NumRP).AzIni = convnum(chopstr(6))
								.RP(.NumRP).ZeInc = convnum(chopstr(7))
								.RP(.NumRP).AzInc = convnum(chopstr(8))
								.NumRP += 1
							Case "NE"
								' NE and NH share the NEH array and differ only in Efield. Only a
								' zero in field 1 is read: counts are in fields 2 to 4, starts in
								' 5 to 7 and steps in 8 to 10. Other values use no slot.
								If CInt(chopstr(1)) = 0 Then
									.NEH(.NumNF).Efield = True
									.NEH(.NumNF).XNum = CInt(chopstr(2))
									.NEH(.NumNF).YNum = CInt(chopstr(3))
									.NEH(.NumNF).ZNum = CInt(chopstr(4))
									.NEH(.NumNF).XIni = convnum(chopstr(5))
									.NEH(.NumNF).YIni = convnum(chopstr(6))
									.NEH(.NumNF).ZIni = convnum(chopstr(7))
									.NEH(.NumNF).XInc = convnum(chopstr(8))
									.NEH(.NumNF).YInc = convnum(chopstr(9))
									.NEH(.NumNF).ZInc = convnum(chopstr(10))
									.NumNF += 1
								End If
							Case "NH"
								If CInt(chopstr(1)) = 0 Then
									.NEH(.NumNF).Efield = False
									.NEH(.NumNF).XNum = CInt(chopstr(2))
									.NEH(.NumNF).YNum = CInt(chopstr(3))
									.NEH(.NumNF).ZNum = CInt(chopstr(4))
									.NEH(.NumNF).XIni = convnum(chopstr(5))
									.NEH(.NumNF).YIni = convnum(chopstr(6))
									.NEH(.NumNF).ZIni = convnum(chopstr(7))
									.NEH(.NumNF).XInc = convnum(chopstr(8))
									.NEH(.NumNF).YInc = convnum(chopstr(9))
									.NEH(.NumNF).ZInc = convnum(chopstr(10))
									.NumNF += 1
								End If
						End Select
					End If
				End While
			Catch ex As Exception
				' cardname holds the card being handled when the error was raised.
				Msgbox("Import problem with file, check all values including " & cardname)
				okflg = False
			End Try
			FileClose(1)
		If okflg Then
			' Scales both wire ends and the radius, e.g. a factor of 0.001 turns a coordinate of
			' 1000 into 1.
			If geoscale <> 1.0# Then
				For i = 0 To .Geom.NoWires - 1
					With .Geom.Wires(i)
						.X1 *= geoscale
						.Y1 *= geoscale
						.Z1 *= geoscale
						.X2 *= geoscale
						.Y2 *= geoscale
						.Z2 *= geoscale
						.Rad *= geoscale
					End With
				Next
			End If
			'Adjust default load for freq if given
			If .Freqs.StartFrequencyM <> 0 Then
				For i = 0 To .NumLoads - 1
					If .Loads(i).Ltype = 6 Then
						.Loads(i).Resistance *= .Freqs.StartFrequencyM
						.Loads(i).Ltype = 1
					End If
				Next
			End If
		End If

	End With
	Return okflg
	End Function 'Parsefile

	''' <summary>
	''' Substring raises when tlen exceeds the string's length.
	''' </summary>
	Private Function BeginsWithNum(ByVal Stin As String, ByVal tlen As Integer) As Boolean
		Return IsNumeric(Stin.Substring(0, tlen))
	End Function
	''' <summary>
	''' Gives a segment's position as a percentage of the wire. With midflg it gives the segment's
	''' centre, e.g. segment 3 of 10 gives 25. Segment 0 is clamped to 0.
	''' </summary>
	Private Function getpposn(ByVal seg As Integer, ByVal noseg As Integer, ByVal midflg As Boolean) As Double
		Dim tseg As Double
		If midflg Then
			tseg = seg - 0.5
		Else
			tseg = seg
		End If
		If tseg < 0 Then tseg = 0
		Return 100.0# * tseg / noseg
	End Function 'getpposn
	''' <summary>
	''' Returns -1 for tag 0, so callers resolve by absolute segment instead. Returns -2 for a
	''' nonzero tag with no match; otherwise returns the first matching index. The search runs to
	''' UBound, including slots past NoWires.
	''' </summary>
	Private Function Tag2Idx(ByRef myw() As Wire, ByVal tag As Integer) As Integer 'no tag 1-9999 or no other wire
		Dim g As Integer = -2
		Dim mu As Integer = UBound(myw)
		If tag <> 0 Then
			For i = 0 To mu
				If myw(i).Ntag = tag Then
					g = i
					Exit For
				End If
			Next
		Else
			g = -1
		End If
		Return g
	End Function
	''' <summary>
	''' Returns the index of the wire that holds absolute segment seg, counting through the wires
	''' in order, and makes seg the segment's number on that wire. Past the last wire it raises.
	''' </summary>
	Private Function Seg2Idx(ByRef myw() As Wire, ByRef seg As Integer) As Integer
		' Example: with wires of 4 and 6 segments, seg 7 gives index 1, and seg becomes 3.
		Dim g As Integer = 0
		While seg > myw(g).Nsegs
			seg -= myw(g).Nsegs
			g += 1
		End While
		Return g
	End Function
	''' <summary>
	''' WN is the 1-based wire number stored in sources and loads; 0 or less gives tag 0.
	''' </summary>
	Function WireNo2Tag(ByVal WN As Integer) As Integer
		If WN > 0 Then
			'Going directly into Mywires orthoganal
			Return MyAntenna.Geom.Wires(WN - 1).Ntag
		Else
			Return 0
		End If
	End Function
	''' <summary>
	''' Reverses getpposn: 25 percent of 10 segments gives Ceiling(2.5) = 3. Position 0 gives
	''' segment 1, because segments count from 1.
	''' </summary>
	Function getseg(ByVal ppos As Double, ByVal noseg As Integer) As Integer
		Dim tseg As Integer
		tseg = CInt(Math.Ceiling(ppos * noseg / 100.0))
		If tseg = 0 Then tseg = 1
		Return tseg
	End Function
	Function totalsegs() As Integer
		Return sumsegs(MyAntenna.Geom.Wires, MyAntenna.Geom.NoWires)
	End Function
	''' <summary>
	''' Only the first nw wires are summed, so spare array slots beyond the wire count are ignored.
	''' </summary>
	Function sumsegs(ByVal mw() As Wire, ByVal nw As Integer) As Integer
		Dim g As Integer = 0
		For i = 0 To nw - 1
			g += mw(i).Nsegs
		Next
		Return g
	End Function
	Function MakeOdd(ByVal numin As Integer) As Integer
		If numin Mod 2 <> 0 Then
			Return numin
		Else
			Return numin + 1
		End If
	End Function
	Function MakeEven(ByVal numin As Integer) As Integer
		If numin Mod 2 <> 0 Then
			Return numin + 1
		Else
			Return numin
		End If
	End Function
	Function wlength(ByVal mw As Wire) As Double
		With mw
			Return Math.Sqrt((.X2 - .X1) ^ 2 + (.Y2 - .Y1) ^ 2 + (.Z2 - .Z1) ^ 2)
		End With
	End Function
	''' <summary>
	''' w is the wavelength in metres for fr in MHz, and DS is the number of segments per
	''' wavelength. For example, a 10 m wire at 14 MHz with DS 20 has w of about 21.41 and about
	''' 9.34 segments, rounded to 9. Mini makes this even, 10, with a minimum of 2; otherwise it is
	''' made odd, 9, with a minimum of 1.
	''' </summary>
	Sub autoseg(ByRef wrs() As Wire, ByVal numW As Integer, ByVal fr As Double, ByVal Mini As Boolean, ByVal DS As Integer)
		Dim w As Double = 299.792458 / fr
		Dim segspermetre As Double = DS / w
		For i = 0 To numW - 1
			With wrs(i)
				If Mini Then
					.Nsegs = MakeEven(CInt(wlength(wrs(i)) * segspermetre))
					If .Nsegs < 2 Then .Nsegs = 2
				Else
					.Nsegs = MakeOdd(CInt(wlength(wrs(i)) * segspermetre))
					If .Nsegs < 1 Then .Nsegs = 1
				End If
			End With
		Next
	End Sub
	''' <summary>
	''' Applies the same rule as the array overload to a single wire, so the two overloads should be
	''' changed together.
	''' </summary>
	Sub autoseg(ByRef wr As Wire, ByVal fr As Double, ByVal Mini As Boolean, ByVal DS As Integer)
		Dim w As Double = 299.792458 / fr
		Dim segspermetre As Double = DS / w
		With wr
			If Mini Then
				.Nsegs = MakeEven(CInt(wlength(wr) * segspermetre))
				If .Nsegs < 2 Then .Nsegs = 2
			Else
				.Nsegs = MakeOdd(CInt(wlength(wr) * segspermetre))
				If .Nsegs < 1 Then .Nsegs = 1
			End If
		End With
	End Sub
	''' <summary>
	''' The lookup ignores case; an unrecognised name returns 0.
	''' </summary>
	Function Getcond(ByVal stin As String) As Double
		Dim outval As Double = 0.0#
		Select Case stin.ToLower
			Case "copper"
				outval = 58001276.0
			Case "silver"
				outval = 62900000.0
			Case "aluminium"
				outval = 37700000.0
			Case "6063-t832"
				outval = 30800000.0
			Case "6061-t6"
				outval = 24900000.0
			Case "brass"
				outval = 15600000.0
			Case "phosphor"
				outval = 9090000.0
			Case "steel"
				outval = 1390000.0
			Case Else
				outval = 0.0#
		End Select
		Return outval
	End Function

End Module
