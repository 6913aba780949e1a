''' <summary>
''' GGTLib's ADF4351 words, decoded the way the USG reads them: R0 holds INT (bits 23..15) and FRAC
''' (bits 14..3), R1 holds MOD (bits 14..3), R4 bits 22..20 select the divider, the phase detector
''' runs at 25 MHz.
''' </summary>
Public Class GGTLibTests
    Private ReadOnly ADF4351 As New GGTLib.GGTLib

    ''' <summary>
    ''' Checks the frame that every command has: an "8", 32 binary digits and a carriage return, 34
    ''' characters in all. It parses the digits in base 2 into a Long, so a set top bit stays
    ''' positive.
    ''' </summary>
    Private Shared Function Word(ByVal Command As String) As Long
        Assert.Equal(34, Command.Length)
        Assert.Equal("8", Command.Substring(0, 1))
        Assert.Equal(Chr(13), Command.Substring(33))
        Return Convert.ToInt64(Command.Substring(1, 32), 2)
    End Function

    <Theory>
    <InlineData(34.5, 64, 250)>
    <InlineData(35.41, 64, 2500)>
    <InlineData(68.75, 32, 2500)>
    <InlineData(140.09, 16, 2500)>
    <InlineData(300, 8, 25)>
    <InlineData(550.5, 4, 250)>
    <InlineData(1234.56, 2, 2500)>
    <InlineData(2199.99, 2, 2500)>
    <InlineData(2200, 1, 25)>
    <InlineData(4400, 1, 25)>
    Public Sub R0R1AndR4TuneToTheFrequencyAsked(ByVal MHz As Double, ByVal Divider As Integer, ByVal Modulus As Integer)
        Dim R0 As Long = Word(ADF4351.ADF4351_R0(MHz)), R1 As Long = Word(ADF4351.ADF4351_R1(MHz)), R4 As Long = Word(ADF4351.ADF4351_R4(MHz))
        Assert.Equal({0L, 1L, 4L}, {R0 And 7, R1 And 7, R4 And 7})
        Assert.Equal(Modulus, (R1 >> 3) And &HFFF)
        ' The 3-bit field holds a power of two, so a field of 6 gives divider 64.
        Assert.Equal(Divider, 1 << CInt((R4 >> 20) And 7))
        ' Worked case for 34.5 MHz with divider 64: the VCO runs at 2208 MHz and 2208 / 25 =
        ' 88.32, so INT is 88 and FRAC is 80 of MOD 250. The check below then gives (88 + 80/250)
        ' * 25 / 64 = 34.5, to 6 decimal places.
        Dim IntV As Long = (R0 >> 15) And &H1FF, Frac As Long = (R0 >> 3) And &HFFF
        Assert.InRange(Frac, 0, Modulus - 1)
        Assert.Equal(MHz, (IntV + Frac / Modulus) * 25 / Divider, 6)
    End Sub

    <Fact>
    Public Sub FinerFrequenciesAreTruncatedTo10kHz()
        ' 1234.567 would round to 1234.57, so equal words show that the extra digit is dropped,
        ' not rounded.
        Assert.Equal(ADF4351.ADF4351_R0(1234.56), ADF4351.ADF4351_R0(1234.567))
        Assert.Equal(ADF4351.ADF4351_R1(1234.56), ADF4351.ADF4351_R1(1234.567))
        Assert.Equal(ADF4351.ADF4351_R4(1234.56), ADF4351.ADF4351_R4(1234.567))
    End Sub

    <Theory>
    <InlineData(34.49)>
    <InlineData(4400.01)>
    Public Sub FrequenciesOutsideTheRangeGiveMinusOne(ByVal MHz As Double)
        ' 34.49 and 4400.01 sit just outside 34.5 to 4400 MHz, and every register word then
        ' becomes "-1" and a carriage return.
        Assert.Equal("-1" & Chr(13), ADF4351.ADF4351_R0(MHz))
        Assert.Equal("-1" & Chr(13), ADF4351.ADF4351_R1(MHz))
        Assert.Equal("-1" & Chr(13), ADF4351.ADF4351_R4(MHz))
    End Sub

    <Fact>
    Public Sub AttenuatorWordHoldsTheWholeDecibelsIn5Bits()
        Assert.Equal("400000000" & Chr(13), ADF4351.ADF4351_DSA(0))
        ' The decibels sit two bits up in the 8 digits after "4": 13 is 01101, which gives
        ' 00110100. 13.7 gives the same word, so the fraction is dropped.
        Assert.Equal("400110100" & Chr(13), ADF4351.ADF4351_DSA(13))
        Assert.Equal("400110100" & Chr(13), ADF4351.ADF4351_DSA(13.7))
        Assert.Equal("401111000" & Chr(13), ADF4351.ADF4351_DSA(30))
        Assert.Equal("-1" & Chr(13), ADF4351.ADF4351_DSA(-0.5))
        Assert.Equal("-1" & Chr(13), ADF4351.ADF4351_DSA(30.5))
    End Sub

    <Fact>
    Public Sub FixedWordsEndInTheirRegisterNumbers()
        Assert.Equal(2, Word(ADF4351.ADF4351_R2()) And 7)
        Assert.Equal(3, Word(ADF4351.ADF4351_R3()) And 7)
        Assert.Equal(5, Word(ADF4351.ADF4351_R5()) And 7)
    End Sub
End Class
