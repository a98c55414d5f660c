Module CLmain
    Public mydecimal As String = "."

    ''' <summary>
    ''' MiniNEC3W64CL DECK.nec: imports the deck and prints the analysis for each frequency of its
    ''' FR sweep. Returns 0, or 1 when the deck is missing, unreadable or fails to import.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim ci As System.Globalization.CultureInfo
        ci = New System.Globalization.CultureInfo(System.Threading.Thread.CurrentThread.CurrentCulture.ToString())
        mydecimal = ci.NumberFormat.NumberDecimalSeparator
        Try
            If args.Length < 1 Then Throw New ArgumentException("no deck")
            System.IO.File.OpenRead(args(0)).Close()
        Catch ex As Exception
            Console.Error.WriteLine("Usage: MiniNEC3W64CL DECK.nec   (a NEC deck that can be read)")
            Return 1
        End Try
        If Not import.parsefile(args(0)) Then Return 1
        With MyAntenna
            ' No FR card leaves StartFrequencyM at 0: take the default 1 m wavelength, once.
            If .Freqs.StartFrequencyM = 0 Then .Freqs.StartFrequencyM = 299.792458 : .Freqs.NumFreq = 1
            For k = 0 To Math.Max(.Freqs.NumFreq, 1) - 1
                .FrequencyM = .Freqs.StartFrequencyM + k * .Freqs.DelFreqM
                mnmain()
                DoCurrents()
                For CurRP = 0 To .NumRP - 1
                    FarField()
                Next
                For CurNF = 0 To .NumNF - 1
                    NearField()
                Next
            Next
        End With
        Return 0
    End Function

    ''' <summary>
    ''' import.vb reports its problems here: Interaction.MsgBox needs a display, so the message
    ''' goes to standard error.
    ''' </summary>
    Sub Msgbox(ByVal msg As String)
        Console.Error.WriteLine(msg)
    End Sub
End Module
