''' <summary>
''' Stand-in for the three serial instruments that Primary RF drives and this machine lacks: the
''' GRF-1300 RF trainer, the GSP-730 spectrum analyzer and the USG signal generator. One process
''' keeps their shared state and answers the protocol of ../shared/INSTRUMENTS.md on three serial
''' ports (pseudo-terminals from socat). What the analyzer measures is computed from that state.
''' Usage: Instruments.exe GRFport GSPport USGport readyfile
''' </summary>
Module Instruments
    ' GRF-1300: baseband frequency in Hz, waveform code, RF frequency in MHz, test points on.
    Dim AFHz As Double = 1000000, Wave As Integer = 0, RFMHz As Double = 900
    Dim TP() As Boolean = {True, True, True, True, True}
    ' GSP-730: edges in MHz, reference level in dBm, unit, scale, RBW and marker 1.
    Dim StartMHz As Double = 865, StopMHz As Double = 965, RefLevel As Double = 0
    Dim Unit As Integer = 1, Scale As Integer = 1, RbwAuto As Boolean = True, RbwCode As Integer = 1
    Dim MarkMHz As Double = 915
    ' USG: ADF4351 registers by number, whether R0 has been written, attenuation in dB.
    Dim Reg(7) As Long, HasR0 As Boolean = False, Atten As Integer = 0
    ' Levels at the analyzer's input in dBm: the noise floor in 100 kHz and the GRF-1300's RF output.
    Const NoiseFloor As Double = -90, GRFLevel As Double = -40
    Const FullSpan As Double = 3000

    Sub Main(ByVal args As String())
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim Ports(2) As SerialPort, Pending() As String = {"", "", ""}
        For i As Integer = 0 To 2
            Ports(i) = New SerialPort(args(i), 57600)
            Ports(i).Open()
        Next
        IO.File.WriteAllText(args(3), "ready")
        Do
            Dim Idle As Boolean = True
            For i As Integer = 0 To 2
                If Ports(i).BytesToRead > 0 Then
                    Idle = False
                    Pending(i) &= Ports(i).ReadExisting()
                    Dim n As Integer = Pending(i).IndexOf(vbLf)
                    Do While n >= 0
                        Dim Reply As String = Answer(i, Pending(i).Substring(0, n).Trim().ToLowerInvariant())
                        Pending(i) = Pending(i).Substring(n + 1)
                        If Reply IsNot Nothing Then Ports(i).Write(Reply)
                        n = Pending(i).IndexOf(vbLf)
                    Loop
                End If
            Next
            If Idle Then Threading.Thread.Sleep(2)
        Loop
    End Sub

    ''' <summary>
    ''' The reply to one command, or Nothing where the instrument answers nothing.
    ''' </summary>
    Function Answer(ByVal Port As Integer, ByVal Cmd As String) As String
        Dim T() As String = Cmd.Split(" "c)
        Dim X As Double = If(T.Length > 1, Val(T(1)), 0)
        If Port = 0 Then
            Dim Parts() As String = Cmd.Split(":"c)
            Dim V As Double = If(Parts.Length > 1, Val(Parts(1)), 0)
            Select Case Parts(0)
                Case "*idn?" : Return "GRF-1300,stand-in,1.0" & vbLf
                Case "af?" : Return AFHz & vbLf
                Case "af" : AFHz = V
                Case "wave?" : Return Choose(Wave + 1, "SINE", "TRIANGLE", "SQUARE") & vbLf
                Case "wave" : Wave = V
                Case "rf?" : Return RFMHz & vbLf
                Case "rf" : RFMHz = V
                Case "b1?", "b2?", "b3?", "b4?", "b5?" : Return If(TP(Val(Mid(Cmd, 2)) - 1), "ON", "OFF") & vbLf
                Case "b1", "b2", "b3", "b4", "b5" : TP(Val(Mid(Cmd, 2)) - 1) = (V = 1)
            End Select
        ElseIf Port = 1 Then
            Select Case T(0)
                Case "*idn?" : Return "GSP-730,stand-in,1.0" & vbLf
                Case "meas:freq:st?" : Return StartMHz * 1000 & vbLf
                Case "meas:freq:cen?" : Return (StartMHz + StopMHz) * 500 & vbLf
                Case "meas:freq:stp?" : Return StopMHz * 1000 & vbLf
                Case "meas:span?" : Return (StopMHz - StartMHz) * 1000 & vbLf
                Case "meas:freq:st" : SetEdges(X, Math.Max(X, StopMHz))
                Case "meas:freq:stp" : SetEdges(Math.Min(X, StartMHz), X)
                Case "meas:freq:cen" : SetEdges(X - (StopMHz - StartMHz) / 2, X + (StopMHz - StartMHz) / 2)
                Case "meas:span" : SetEdges((StartMHz + StopMHz - X) / 2, (StartMHz + StopMHz + X) / 2)
                Case "meas:refl?" : Return RefLevel & vbLf
                Case "meas:refl" : RefLevel = X
                Case "meas:refl:unit?" : Return CStr(Unit)
                Case "meas:refl:unit" : Unit = X
                Case "meas:refl:scale?" : Return CStr(Scale)
                Case "meas:refl:scale" : Scale = X
                Case "con:rbw:mode?" : Return If(RbwAuto, "Auto", "Manual") & vbLf
                Case "con:rbw:auto" : RbwAuto = True
                Case "con:rbw:man" : RbwAuto = False : RbwCode = X
                Case "con:rbw?" : Return CStr(Rbw())
                Case "con:swt?" : Return Format(SweepTime(), "0.###") & " s" & vbLf
                Case "meas:mark:topeak" : MarkMHz = PeakMHz()
                Case "meas:mark:norm:level" : Return Math.Round(Level(MarkMHz), 2) & vbLf
                Case "meas:tra:read?"
                    Dim Trace As New Text.StringBuilder("#")
                    For i As Integer = 0 To 500
                        Trace.Append(Math.Round(Level(StartMHz + (StopMHz - StartMHz) * i / 500), 2) & "," & vbLf)
                    Next
                    Return Trace.ToString()
            End Select
        ElseIf Cmd = "5pelnetra" Then
            Return "PELNETRA-4400,USG stand-in" & vbLf
        ElseIf Cmd.Length = 33 And Cmd.StartsWith("8") Then
            Dim W As Long = Convert.ToInt64(Cmd.Substring(1), 2)
            Reg(W And 7) = W
            If (W And 7) = 0 Then HasR0 = True
        ElseIf Cmd.Length = 9 And Cmd.StartsWith("4") Then
            Atten = Convert.ToInt32(Cmd.Substring(2, 5), 2)
        End If
        Return Nothing
    End Function

    Sub SetEdges(ByVal NewStart As Double, ByVal NewStop As Double)
        StartMHz = Math.Max(0, NewStart)
        StopMHz = Math.Min(FullSpan, NewStop)
    End Sub

    ''' <summary>
    ''' RBW code: 1 = 100 kHz, 2 = 300 kHz, 3 = 1 MHz. In Auto it follows the span.
    ''' </summary>
    Function Rbw() As Integer
        If Not RbwAuto Then Return RbwCode
        If StopMHz - StartMHz >= 50 Then Return 3
        If StopMHz - StartMHz >= 5 Then Return 2
        Return 1
    End Function

    Function RbwMHz() As Double
        Return Choose(Rbw(), 0.1, 0.3, 1.0)
    End Function

    ''' <summary>
    ''' Seconds to sweep the span: 20 * span / RBW squared, both in Hz.
    ''' </summary>
    Function SweepTime() As Double
        Return 20 * (StopMHz - StartMHz) / (RbwMHz() * RbwMHz() * 1000000.0)
    End Function

    ''' <summary>
    ''' The USG's output frequency in MHz: (INT + FRAC / MOD) * 25 / divider.
    ''' </summary>
    Function USGMHz() As Double
        Dim IntV As Long = (Reg(0) >> 15) And &H1FF, Frac As Long = (Reg(0) >> 3) And &HFFF
        Dim ModV As Long = Math.Max(1, (Reg(1) >> 3) And &HFFF)
        Return (IntV + Frac / ModV) * 25 / 2 ^ ((Reg(4) >> 20) And 7)
    End Function

    ''' <summary>
    ''' The level at F MHz: the noise floor in the RBW plus each signal, seen through a filter whose
    ''' width is the RBW (3 dB down at half the RBW from the signal). The USG's level is its
    ''' attenuation below 0 dBm less a cable loss that grows with frequency.
    ''' </summary>
    Function Level(ByVal F As Double) As Double
        Dim Power As Double = 10 ^ ((NoiseFloor + 10 * Math.Log10(RbwMHz() / 0.1)) / 10)
        Power += 10 ^ ((GRFLevel - 12 * ((F - RFMHz) / RbwMHz()) ^ 2) / 10)
        If HasR0 Then Power += 10 ^ ((-Atten - 0.2 * Math.Sqrt(USGMHz()) - 12 * ((F - USGMHz()) / RbwMHz()) ^ 2) / 10)
        Return 10 * Math.Log10(Power)
    End Function

    ''' <summary>
    ''' The frequency of the highest level between start and stop, among the trace points and the
    ''' signals' own frequencies.
    ''' </summary>
    Function PeakMHz() As Double
        Dim Candidates As New List(Of Double)
        For i As Integer = 0 To 500
            Candidates.Add(StartMHz + (StopMHz - StartMHz) * i / 500)
        Next
        Candidates.Add(RFMHz)
        If HasR0 Then Candidates.Add(USGMHz())
        Return Candidates.Where(Function(F) F >= StartMHz And F <= StopMHz).OrderByDescending(AddressOf Level).First()
    End Function
End Module
