''' <summary>
''' NecTie's side of the solver: lines go to MNrunFM's console box (and to file 3 when the output
''' goes to a file), and the field and file requests come from MNrunFM's controls.
''' </summary>
Module MNio
    ''' <summary>
    ''' Every line goes to the console box; while OutputToConsole is false it is also written to
    ''' file 3, which UpdateValues must have opened first.
    ''' </summary>
    Sub MNPrint(ByVal s As String)
        MNrunFM.ConsoleTB.AppendText(s & vbCrLf)
        If Not OutputToConsole Then PrintLine(3, s)
    End Sub

    ''' <summary>
    ''' An empty string means no currents file is wanted, whatever CFileTB holds.
    ''' </summary>
    Function CurrentsFile() As String
        If MNrunFM.COutputCB.Checked Then Return MNrunFM.CFileTB.Text
        Return ""
    End Function

    Sub FFRequest(ByRef ZeIni As Double, ByRef ZeInc As Double, ByRef ZeNum As Integer, ByRef AzIni As Double,
                  ByRef AzInc As Double, ByRef AzNum As Integer, ByRef dBi As Boolean, ByRef RadDist As Double,
                  ByRef Power As Double, ByRef AvgType As Integer, ByRef FileName As String)
        ' Each argument is overwritten from the dialog's controls; nothing passed in is read.
        With MNrunFM
            ZeIni = .ZAInitNUD.Value : ZeInc = .ZAIncNUD.Value : ZeNum = .ZANumNUD.Value
            AzIni = .AAInitNUD.Value : AzInc = .AAIncNUD.Value : AzNum = .AANumNUD.Value
            dBi = .DBIRB.Checked
            RadDist = .FFRadDNUD.Value
            ' With the box ticked the power is PWR, the calculated value, and the number box is
            ' ignored.
            If .FFUCPCB.Checked Then Power = PWR Else Power = .FFPWRNUD.Value
            ' AvgType is always set to zero here.
            AvgType = 0
            If .FFFileCB.Checked Then FileName = .FFFileTB.Text Else FileName = ""
        End With
    End Sub

    Sub NFRequest(ByRef Efield As Boolean, ByRef XIni As Double, ByRef XInc As Double, ByRef XNum As Integer,
                  ByRef YIni As Double, ByRef YInc As Double, ByRef YNum As Integer, ByRef ZIni As Double,
                  ByRef ZInc As Double, ByRef ZNum As Integer, ByRef Power As Double, ByRef FileName As String)
        With MNrunFM
            Efield = .EFieldRB.Checked
            XIni = .XCOInitNUD.Value : XInc = .XCOIncrNUD.Value : XNum = .XCONumbNUD.Value
            YIni = .YCOInitNUD.Value : YInc = .YCOIncrNUD.Value : YNum = .YCONumbNUD.Value
            ZIni = .ZCOInitNUD.Value : ZInc = .ZCOIncrNUD.Value : ZNum = .ZCONumbNUD.Value
            ' Same rule as the far field: a ticked box means PWR, otherwise the near-field number
            ' box.
            If .NFUCPCB.Checked Then Power = PWR Else Power = .NFPWRNUD.Value
            If .NFFileCB.Checked Then FileName = .NFFileTB.Text Else FileName = ""
        End With
    End Sub
End Module
