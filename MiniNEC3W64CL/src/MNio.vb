''' <summary>
''' The command-line program's side of the solver: lines go to standard output, and the pattern and
''' near-field requests come from the RP or NE/NH record that Main is running.
''' </summary>
Module MNio
    Public CurRP As Integer = 0
    Public CurNF As Integer = 0

    Sub MNPrint(ByVal s As String)
        Console.WriteLine(s)
    End Sub

    Function CurrentsFile() As String
        Return ""
    End Function

    Sub FFRequest(ByRef ZeIni As Double, ByRef ZeInc As Double, ByRef ZeNum As Integer, ByRef AzIni As Double,
                  ByRef AzInc As Double, ByRef AzNum As Integer, ByRef dBi As Boolean, ByRef RadDist As Double,
                  ByRef Power As Double, ByRef AvgType As Integer, ByRef FileName As String)
        With MyAntenna.RP(CurRP)
            ZeIni = .ZeIni : ZeInc = .ZeInc : ZeNum = .ZeNum
            AzIni = .AzIni : AzInc = .AzInc : AzNum = .AzNum
            AvgType = .AvgType
        End With
        dBi = True : RadDist = 0 : Power = PWR : FileName = ""
    End Sub

    Sub NFRequest(ByRef Efield As Boolean, ByRef XIni As Double, ByRef XInc As Double, ByRef XNum As Integer,
                  ByRef YIni As Double, ByRef YInc As Double, ByRef YNum As Integer, ByRef ZIni As Double,
                  ByRef ZInc As Double, ByRef ZNum As Integer, ByRef Power As Double, ByRef FileName As String)
        With MyAntenna.NEH(CurNF)
            Efield = .Efield
            XIni = .XIni : XInc = .XInc : XNum = .XNum
            YIni = .YIni : YInc = .YInc : YNum = .YNum
            ZIni = .ZIni : ZInc = .ZInc : ZNum = .ZNum
        End With
        Power = PWR : FileName = ""
    End Sub
End Module
