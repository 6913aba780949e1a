''' <summary>
''' Builds ADF4351 command strings. Each is "8" plus a 32-bit register word, "4" plus an 8-bit
''' attenuator word, or "-1" for out-of-range input, and each ends in a carriage return. In every
''' register word the last three bits equal the register number.
''' </summary>
Public Class GGTLib
#Region "function for ADF4351 initialization"
    ''' <summary>
    ''' Fixed word; its trailing 101 selects R5.
    ''' </summary>
    Public Function ADF4351_R5() As String
        'R5 is reserved
        Dim tmpR5, tmpreg, lowbyte, highbyte As String
        lowbyte = "00000000"
        highbyte = "00011000"
        tmpreg = "00000000"
        tmpR5 = "00000101"
        Return "8" + lowbyte + highbyte + tmpreg + tmpR5 + Chr(13)
    End Function
    Public Function ADF4351_R4(ByVal currentfreq As Double) As String
        'R4 is to setup output {POWER, RF enable; feedback to VCO; DvidedOut; BandSel} and clock divider Mode
        Dim tmpR4, lowbyte, highbyte, tmpdiv As String
        lowbyte = "00000000"
        tmpdiv = "10000001"
        highbyte = "10010110"
        tmpR4 = "11111100"
        'if user set the frequency less than 34.5MHz or larger than 4400MHz then return -1(indicating error)
        If currentfreq < 34.5 Or currentfreq > 4400 Then
            Return ("-1" & Chr(13))
        End If
        ' Truncates to 0.01 MHz before choosing the divider, e.g. 1234.567 becomes 1234.56. R1 and
        ' R0 truncate the same way, so all three words agree.
        currentfreq = Fix(CDec(currentfreq) * 100) / 100
        ' These thresholds must stay identical to those in ADF4351_R0. Each band keeps frequency
        ' times divider between 2200 and 4400.
        If currentfreq >= 2200 Then
            tmpdiv = "10000001"
        ElseIf (currentfreq >= 1100 And currentfreq < 2200) Then
            tmpdiv = "10010001"
        ElseIf (currentfreq >= 550 And currentfreq < 1100) Then
            tmpdiv = "10100001"
        ElseIf (currentfreq >= 275 And currentfreq < 550) Then
            tmpdiv = "10110001"
        ElseIf (currentfreq >= 137.5 And currentfreq < 275) Then
            tmpdiv = "11000001"
        ElseIf (currentfreq >= 68.75 And currentfreq < 137.5) Then
            tmpdiv = "11010001"
        Else
            tmpdiv = "11100001"
        End If
        Return ("8" + lowbyte + tmpdiv + highbyte + tmpR4 + Chr(13))
    End Function
    Public Function ADF4351_R3() As String
        'R3 is reserved
        Dim tmpR3, tmpreg, lowbyte, highbyte As String
        lowbyte = "00000000"
        highbyte = "10000000"
        tmpreg = "00000000"
        tmpR3 = "00000011"
        Return "8" + lowbyte + highbyte + tmpreg + tmpR3 + Chr(13)
    End Function
    Public Function ADF4351_R2() As String
        'R2 is to setup ref_in
        Dim tmpR2, tmpreg, lowbyte, highbyte As String
        lowbyte = "00011000"
        highbyte = "00000000"
        tmpreg = "01111110"
        tmpR2 = "01000010"
        Return "8" + lowbyte + highbyte + tmpreg + tmpR2 + Chr(13)
    End Function
    Public Function ADF4351_R1(ByVal currentfreq As Double) As String
        'R1 is reserved
        Dim tmpR1, tmpreg, lowbyte, highbyte As String
        lowbyte = "00001000"
        highbyte = "00000000"
        tmpreg = "11001110"
        tmpR1 = "00100001"
        If currentfreq < 34.5 Or currentfreq > 4400 Then
            Return ("-1" & Chr(13))
        End If
        currentfreq = Fix(CDec(currentfreq) * 100) / 100
        ' The mode chosen here must match the Channel_Spacing that ADF4351_R0 chooses with the
        ' same test.
        If currentfreq = Int(currentfreq) Then
            tmpreg = "10000000"
            tmpR1 = "11001001"
        ElseIf (currentfreq * 10 = Int(currentfreq * 10)) Then
            tmpreg = "10000111"
            tmpR1 = "11010001" 'mode(bit2) 0001 = Dither
        Else
            tmpreg = "11001110"
            tmpR1 = "00100001"
        End If
        Return ("8" + lowbyte + highbyte + tmpreg + tmpR1 + Chr(13))
    End Function
    Public Function ADF4351_R0(ByVal currentfreq As Double) As String
        'R0 is to set frequence
        Dim highbyte, reg13_6, reg11_0, tmpreg As String
        Dim BandDivider, Channel_Spacing, int_value, fracF_value As Integer
        Dim Freq_Band, Resolution As Integer
        highbyte = "00000000"
        reg13_6 = "0"
        reg11_0 = ""
        tmpreg = ""
        Channel_Spacing = 2500
        BandDivider = 1
        Freq_Band = 8 'default value is 8 => Prescaler 4/5(200MHz-2200MHz) VCO power =-4dBm
        Resolution = 12
        'check the RF Output Band
        'Considering the case of the (frequency current-frequency lower limit>= multiple value of 5.0)
        If currentfreq < 34.5 Or currentfreq > 4400 Then
            'if user set the freq less than 34.5MHz or larger than 4400MHz then return -1
            Return ("-1" & Chr(13))
        End If
        currentfreq = Fix(CDec(currentfreq) * 100) / 100
        If (currentfreq >= 2200) Then
            BandDivider = 1
        ElseIf (currentfreq >= 1100 And currentfreq < 2200) Then
            BandDivider = 2
        ElseIf (currentfreq >= 550 And currentfreq < 1100) Then
            BandDivider = 4
        ElseIf (currentfreq >= 275 And currentfreq < 550) Then
            BandDivider = 8
        ElseIf (currentfreq >= 137.5 And currentfreq < 275) Then
            BandDivider = 16
        ElseIf (currentfreq >= 68.75 And currentfreq < 137.5) Then
            BandDivider = 32
        Else
            BandDivider = 64
        End If
        'check Channel value(quantization) acording to datasheet(page23) can choose value [25, 250, 2500]
        If (currentfreq = Int(currentfreq)) Then
            Channel_Spacing = 25
        ElseIf (currentfreq * 10 = Int(currentfreq * 10)) Then
            Channel_Spacing = 250
        Else
            Channel_Spacing = 2500
        End If
        ' calculate using Formular (Row 2 ADF4350 Data Sheet)
        ' Set frequence on RF output
        ' FRF = (INT + (FRAC/MOD)) * (BandDivider * RFrefin/REFdiv)
        ' FPFD = REFin / REFdiv * ((1 + D)/R)
        ' FVCO = (INT + (FRAC/MOD)) * FPFD
        ' FRF = (INT + (FRAC/MOD)) * (REFin / REFdiv) * ((1 + D)/R) * BandDivider
        ' We have FVCO = FRF * BandDivider
        '   (INT + (FRAC/MOD)) * FPFD = (INT + (FRAC/MOD)) * (REFin/REFdiv)((1 + D)/R) = FRF * BandDivider
        int_value = 0
        fracF_value = 0
        ' Example: 1234.56 MHz with divider 2 gives 2469.12. INT is 98 and the remainder is 19.12.
        ' Spacing 2500 scales it by 100, so FRAC is 1912.
        int_value = Fix((currentfreq * BandDivider) / 25)
        ' FRAC stays below 2500, so it fits in the 12 bits padded below.
        fracF_value = System.Math.Round(((currentfreq * BandDivider) Mod 25) * (Channel_Spacing \ 25))
        ' Set Prescaler to reg_INT, reg_FRAC(set MOD module to 12  following dessign of ADF4351 USBGGT Code) 
        '   INT = Frf \ FPFD
        '   FRAC = ((Frf Mod FPFD)/FPFD) * MOD
        Dim tmpbin As String = ""
        Dim i As Integer = 0
        tmpbin = Convert.ToString(int_value, 2) 'end of operater is 2 => convert decimal to binary
        ' INT lies between 88 and 176, so its binary form has 7 or 8 digits. Both branches place
        ' it in 9 bits, ending at the first bit of tmpreg.
        If tmpbin.Length = 7 Then
            reg13_6 = "00" + Mid(tmpbin, 1, 6)
            tmpreg = Mid(tmpbin, 7, 1)
        Else
            reg13_6 = "0" + Mid(tmpbin, 1, 7)
            tmpreg = Mid(tmpbin, 8, 1)
        End If
        tmpbin = Convert.ToString(fracF_value, 2)
        If (tmpbin.Length <> 12) Then
            i = 12 - tmpbin.Length
            For j As Integer = i To 1 Step -1
                tmpbin = "0" + tmpbin
            Next
        End If
        ' Word layout is 8 bits highbyte, 9 bits INT, 12 bits FRAC, then three zero bits for R0.
        tmpreg = tmpreg + Mid(tmpbin, 1, 7)
        reg11_0 = Mid(tmpbin, 8, 5)
        reg11_0 = reg11_0 + "000"
        Return ("8" + highbyte + reg13_6 + tmpreg + reg11_0 + Chr(13))
    End Function
    Public Function ADF4351_DSA(ByVal dsa As Double) As String
        Dim DSA_val As String = "0"
        Dim max As Integer = 0
        If dsa < 0 Or dsa > 30 Then
            Return ("-1" & Chr(13))
        End If
        dsa = Fix(dsa)
        ' dsa is already whole here, so this conversion is exact.
        Dim p As Integer = dsa
        Dim t As Integer = 0
        max = 4
        ' Writes 5 bits, most significant first. Example: 13 gives 01101, so the word becomes 0 +
        ' 01101 + 00.
        Do 'convert to 5bit (max=31)
            t = p Mod 2 ^ max
            p = p \ 2 ^ max
            If p = 1 Then
                DSA_val = DSA_val & "1"
            Else
                DSA_val = DSA_val & "0"
            End If
            p = t
            max = max - 1
        Loop While max >= 0
        ' Pads the 5 attenuation bits to a byte, with one leading zero and two trailing zeros.
        DSA_val = DSA_val + "00"
        Return ("4" + DSA_val + Chr(13))
    End Function
    Public Function ADF4351_USG() As String
        Return "5PELNETRA" & Chr(13)
    End Function
#End Region
End Class ' end of Class Definition
