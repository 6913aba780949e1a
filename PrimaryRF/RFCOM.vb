''' <summary>
''' Talks to a device over a 57600-baud serial port held by a Windows Forms control. Connect applies
''' the port settings and then asks the device to identify itself through GetIDN, which sends its
''' command through SendQuery. The reply must contain IDName for the connection to count. SendCMD,
''' ReadByBytes, SendQuery and Send_Query each open the port for a single exchange and close it
''' afterwards, so the port must be closed before each call. Their errors build up in ErrMessage.
''' </summary>
Public Class RFCOM
    Inherits System.Windows.Forms.Control
    Private PerformFreq As Long
    Public Declare Function timeGetTime Lib "winmm.dll" () As Long
    ''' <summary>
    ''' Both helpers read Stopwatch rather than a native counter and always return 1, so a caller
    ''' cannot detect a failure.
    ''' </summary>
    Public Shared Function QueryPerformanceCounter(ByRef X As Long) As Short
        X = Stopwatch.GetTimestamp : Return 1
    End Function
    Public Shared Function QueryPerformanceFrequency(ByRef X As Long) As Short
        X = Stopwatch.Frequency : Return 1
    End Function

    Private SerialPort1 As New System.IO.Ports.SerialPort

    Private strPortName As String = "ASRL3::INSTR"
    Private IConnected As Boolean = False
    Private bnisOpen As Boolean = False

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return bnisOpen
        End Get
    End Property

    Public Property PortName As String
        Get
            Return strPortName
        End Get
        Set(value As String)
            strPortName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the GetIDN reply contains IDName, compared without regard to case. A
    ''' timeout or other error raised by the query is caught by the outer handler and gives False.
    ''' Errors while applying settings are only shown or logged, and the query still runs.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim IDResponse As String = ""
        Try
            Try
                With SerialPort1
                    .PortName = strPortName
                    ' Settings are applied only while the port is closed. The 3000 ms read timeout
                    ' here replaces the 1000 ms that OpenCOM may have set, so the identification
                    ' reply can take up to three seconds.
                    If Not .IsOpen Then
                        .BaudRate = 57600
                        .ReadTimeout = 3000
                    End If
                End With
            Catch ex As InvalidCastException
                MsgBox(ex.ToString)
            Catch ex As System.Reflection.TargetInvocationException
                Debug.Print(ex.ToString)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End Try
            IDResponse = GetIDN()
        Catch e As Exception 'time over!
            If SerialPort1.IsOpen Then
                bnisOpen = False
                SerialPort1.Close()
            End If

            Return False
        End Try


        If InStr(IDResponse, IDName, CompareMethod.Text) <> 0 Then
            ' IDName is replaced by the full reply. After a successful connect, GetIDN no longer
            ' matches "PELNETRA-" and sends *IDN?.
            IDName = IDResponse
            Return True
        Else
            If bnisOpen Then
                bnisOpen = False
                SerialPort1.Close()
            End If
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks that the named port can be opened by opening and closing it at once. Returns True on
    ''' success or when the port is already open, and False after reporting any exception.
    ''' </summary>
    Public Function OpenCOM() As Boolean
        Try
            With SerialPort1
                .PortName = strPortName
                If Not .IsOpen Then
                    .BaudRate = 57600
                    .ReadTimeout = 1000

                    .Open()
                    .Close()

                End If
            End With

            Return True

        Catch ex As InvalidCastException
            MsgBox(ex.ToString)
        Catch ex As System.Reflection.TargetInvocationException
            Debug.Print(ex.ToString)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

        Return False
    End Function


    Public Sub Disconnect()
        Try
            If SerialPort1.IsOpen Then
                bnisOpen = False
                SerialPort1.Close()
            End If
        Catch ex As Exception
            Debug.Print(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Waits by polling rather than blocking. Each pass sleeps 10 ms and pumps messages, so the
    ''' wait overshoots by up to about one pass. A Delay_mS of zero or less returns at once.
    ''' </summary>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim CurL As Long

        Dim begL As Long

        Dim Duration As Long

        Try

            QueryPerformanceFrequency(PerformFreq)

            QueryPerformanceCounter(begL)

            Do While Duration < Delay_mS

                Threading.Thread.Sleep(10)

                Application.DoEvents()


                QueryPerformanceCounter(CurL)

                ' Converts ticks to milliseconds. Example: a frequency of 10,000,000 and 2,500,000
                ' elapsed ticks give 1000 * 2,500,000 / 10,000,000 = 250 ms.
                Duration = 1000 * (CurL - begL) / PerformFreq

            Loop

        Catch ex As Exception

            Throw ex

        End Try

    End Sub


    ''' <summary>
    ''' Writes the command followed by the port's NewLine, then closes the port whatever happened.
    ''' If the port was already open, Open throws, nothing is sent and False is returned. Timeouts
    ''' are not added to ErrMessage.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, _
                            Optional ByVal Suffix As String = DefaultSuffix) _
                            As Boolean

        Try
            SerialPort1.Open()
            SerialPort1.WriteLine(CommandString)

            SendCMD = True

        Catch ex As Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message &= ex.Message
            End If
            SendCMD = False
        End Try
        SerialPort1.Close()

        Application.DoEvents()


    End Function


    ''' <summary>
    ''' Reads at most one byte that is already buffered, without waiting. Returns False when none is
    ''' available or on error, and InByte is then left unchanged.
    ''' </summary>
    Public Function ReadByBytes(ByRef InByte As Byte) As Boolean
        Try
            SerialPort1.Open()
            If SerialPort1.BytesToRead > 0 Then
                InByte = CByte(SerialPort1.ReadByte)
                ReadByBytes = True
            Else
                ReadByBytes = False
            End If

            SerialPort1.Close()
        Catch ex As TimeoutException
            ErrMessage.Message &= ex.Message
            ReadByBytes = False
        Catch ex As Exception
            ErrMessage.Message &= ex.Message
            ReadByBytes = False
        End Try
    End Function


    ''' <summary>
    ''' Collects error text from the I/O methods. Messages are appended with no separator, so
    ''' several failures run together until Clear empties it.
    ''' </summary>
    Structure ErrorMessage

        Dim Message As String

        Sub Clear()

            Message = ""

        End Sub

    End Structure

    Private ErrMessage As ErrorMessage

    Private Const DefaultSuffix As String = vbCrLf


    ''' <summary>
    ''' With ReadCount above 0, one Read returns whatever is available, up to ReadCount bytes, so
    ''' fewer may come back. byters holds 51 bytes, so ReadCount must not exceed 51. Otherwise
    ''' ReadLine waits for the port's NewLine. Errors are appended to ErrMessage and rethrown,
    ''' leaving inString unchanged and the port closed.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, _
                ByRef inString As String, _
                Optional ByVal Buffcount As Long = 1024, _
                Optional ByVal EOFChar As Char = ControlChars.Cr, _
                Optional ByVal TimeOut_S As Integer = 1, _
                Optional ByVal ReadCount As Integer = 0) _
                As Boolean

        Dim byters(50) As Byte
        Dim rc As Integer

        Dim Outstring As String

        Dim BolRes As Boolean = False

        Outstring = ""


        Application.DoEvents()
        Try

            SerialPort1.Open()

            SerialPort1.WriteLine(Command)

            If ReadCount > 0 Then

                If Not SerialPort1.IsOpen Then
                    SerialPort1.Open()
                End If

                rc = SerialPort1.Read(byters, 0, ReadCount)
                ' Only the rc bytes actually read are decoded, and ASCII decoding turns any byte
                ' above 127 into '?'.
                Outstring = System.Text.Encoding.ASCII.GetString(byters, 0, rc)

            Else

                If Not SerialPort1.IsOpen Then
                    SerialPort1.Open()
                End If

                Outstring = SerialPort1.ReadLine()

            End If

            ' An empty reply gives False without raising an exception.
            If Len(Outstring) > 0 Then
                BolRes = True
            Else
                BolRes = False
            End If

            SerialPort1.Close()

        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            BolRes = False
            If SerialPort1.IsOpen Then SerialPort1.Close()
            Throw ex

        End Try

        inString = Outstring
        Return BolRes

    End Function

    'Send Query
    Public Function Send_Query(ByVal Command As String, _
                                ByRef inString As String, _
                                Optional ByVal Delay_mS As Long = 50, _
                                Optional ByVal EOFChar As Char = ControlChars.Cr, _
                                Optional ByVal TimeOut_S As Integer = 1) _
                                As Boolean

        Dim rc As Integer

        Dim BolRes As Boolean = False

        Dim Outstring As String = ""

        rc = 0
        Try

            SerialPort1.Open()
            SerialPort1.WriteLine(Command)

            ' Reads lines back to back, strips line-feed characters and joins them with no
            ' separator. rc is incremented before the test, so the loop requests up to 501 lines.
            ' A ReadLine timeout leaves the loop through the handler, which closes the port and
            ' rethrows.
            Do

                Outstring &= Replace(SerialPort1.ReadLine, Chr(10), "")

                rc += 1

            Loop While rc <= 500

            If Len(Outstring) > 0 Then
                BolRes = True
            Else
                BolRes = False
            End If

            SerialPort1.Close()

        Catch ex As Exception

            ErrMessage.Message = ErrMessage.Message & ex.Message

            BolRes = False

            If SerialPort1.IsOpen Then SerialPort1.Close()

            Throw ex

        End Try

        inString = Outstring

        Return BolRes

    End Function

    ''' <summary>
    ''' Returns the reply, which is empty when the device answers with an empty line. SendQuery's
    ''' Boolean result is ignored, and its exceptions, such as a read timeout, pass to the caller,
    ''' which in Connect is the outer handler.
    ''' </summary>
    Public Function GetIDN() As String
        Dim stResponse As String = ""
        Dim stCMD As String = ""

        If IDName = "PELNETRA-" Then
            stCMD = USGName
        Else
            stCMD = "*IDN?"
        End If

        SendQuery(stCMD, stResponse)

        Return stResponse
    End Function
End Class
