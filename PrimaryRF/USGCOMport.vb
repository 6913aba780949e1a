' Wraps a serial port as a Windows Forms control that talks to an instrument in single command or
' query exchanges. Connect only applies the port name, 57600 baud and a 3000 ms read timeout, then
' sets the open flag; it does not open the port. SendCMD, ReadByBytes and SendQuery each open the
' port, do one transfer and close it again, appending failure text to ErrMessage. GetIDN needs a
' prior successful Connect. Delay waits on the Stopwatch timestamp while keeping the UI
' responsive.
Option Explicit On
Option Strict On

Imports System.IO.Ports
Imports System
Imports System.Runtime.InteropServices


Imports System.Threading
Public Class USGCOMport
    Inherits Control
    ''' <summary>
    ''' Ticks per second, filled by Delay before each wait.
    ''' </summary>
    Private PerformFreq As Long
    Public Declare Function timeGetTime Lib "winmm.dll" () As Long
    ' Stopwatch gives the performance counter
    Public Shared Function QueryPerformanceCounter(ByRef X As Long) As Short
        X = Stopwatch.GetTimestamp : Return 1
    End Function
    ' and its frequency
    Public Shared Function QueryPerformanceFrequency(ByRef X As Long) As Short
        X = Stopwatch.Frequency : Return 1
    End Function


    Private SerialPort1 As New IO.Ports.SerialPort
    Private strPortName As String = "ASRL3::INSTR"
    Private IConnected As Boolean = False
    Private bnisOpen As Boolean = False
    ''' <summary>
    ''' Collects exception messages from the transfer methods; the texts are joined with no
    ''' separator.
    ''' </summary>
    Private ErrMessage As ErrorMessage

    Private Const DefaultSuffix As String = vbCrLf
    ' The error message structure


    Public Structure ErrorMessage
        Dim Message As String

        Sub Clear()
            Message = ""
        End Sub
    End Structure

    ' The property to return the opened com port
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return bnisOpen
        End Get
    End Property
    '
    ' This is the serial port name
    '
    Public Property PortName() As String
        Get
            Return strPortName
        End Get
        Set(ByVal value As String)
            strPortName = value

        End Set
    End Property
    '
    ' Connect a serial port if not already connected
    '
    Public Function Connect() As Boolean
        Dim bnReturn As Boolean
        Dim bSucceed As Boolean = False

        ' The loop body runs once: bSucceed stays False, and success leaves through Exit Do.
        Do
            bSucceed = False
            Try

                Try
                    SerialPort1.PortName = strPortName
                    ' Baud rate and timeout are set only while the port is closed; nothing here
                    ' opens it.
                    If (SerialPort1.IsOpen = False) Then
                        SerialPort1.BaudRate = 57600
                        SerialPort1.ReadTimeout = 3000
                    End If
                    bnisOpen = True
                    bnReturn = True
                    Exit Do
                Catch ex1 As InvalidCastException
                    MsgBox(ex1.ToString)
                Catch ex1 As Reflection.TargetInvocationException
                    Debug.Print(ex1.ToString)
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            Catch ex As Exception
                bnReturn = False
                Exit Do
            End Try
        Loop While bSucceed
        Return bnReturn
    End Function
    Public Sub Disconnect()
        Try
            If (SerialPort1.IsOpen) Then
                SerialPort1.Close()
            End If
        Catch ex As Exception
            Debug.Print(ex.ToString)
            Throw ex
        End Try
    End Sub
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim StartTime As Long
        Dim lngTotalTime As Long
        Dim lngEndTime As Long
        Try
            Call QueryPerformanceFrequency(PerformFreq)
            Call QueryPerformanceCounter(StartTime)

            ' Elapsed ms is 1000 times the tick difference divided by the frequency; for example,
            ' 2,500,000 ticks at 10,000,000 per second gives 250. Each pass sleeps 10 ms, so the
            ' wait can overshoot by up to about that much.
            Do Until lngTotalTime >= Delay_mS
                Thread.Sleep(10)
                ' Lets queued window messages run during the wait, so UI events can re-enter this
                ' control.
                Application.DoEvents()
                Call QueryPerformanceCounter(lngEndTime)
                lngTotalTime = CLng(1000 * (lngEndTime - StartTime) / PerformFreq)
            Loop
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '
    ' Write a command to the serial port
    '
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = DefaultSuffix) As Boolean
        SendCMD = True
        Try
            ' WriteLine appends the port's NewLine. Any failure returns False, but a timeout is
            ' not recorded in ErrMessage.
            SerialPort1.Open()
            SerialPort1.WriteLine(CommandString)
            SendCMD = True
        Catch ex As Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            SendCMD = False
        End Try
        ' Runs on every path because the handler does not rethrow.
        SerialPort1.Close()
    End Function
    Public Function ReadByBytes(ByRef InByte As Byte) As Boolean
        ReadByBytes = True
        Try
            SerialPort1.Open()
            ' Does not wait for data: an empty input buffer returns False and leaves InByte
            ' unchanged.
            If (SerialPort1.BytesToRead > 0) Then
                InByte = CByte(SerialPort1.ReadByte())
                ReadByBytes = True
            Else
                ReadByBytes = False
            End If
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            ReadByBytes = False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            ReadByBytes = False
        End Try

        SerialPort1.Close()

    End Function
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Buffcount As Long = 1024, Optional ByVal EOFChar As Char = ControlChars.Cr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim instr As String
        instr = ""
        SendQuery = False
        Try
            SerialPort1.Open()
            SerialPort1.WriteLine(Command)
            ' ReadLine blocks until the port's NewLine arrives, or throws once the read timeout
            ' set by Connect expires.
            instr = SerialPort1.ReadLine()
            If (Len(instr) > 0) Then
                SendQuery = True
            Else
                SendQuery = False
            End If
        Catch ex As Exception
            ' Unlike the other transfers, a failure here closes the port and rethrows, so inString
            ' is not assigned.
            ErrMessage.Message = ErrMessage.Message & ex.Message
            SendQuery = False
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
            Throw ex
        End Try
        ' An empty reply still sets inString to an empty string and returns False.
        inString = instr
        SerialPort1.Close()

    End Function
    Public Function GetIDN() As String
        GetIDN = ""
        Dim ReturnString As String = ""
        ' Requires Connect to have succeeded. The SendQuery result is ignored, so an empty reply
        ' yields an empty string, while exceptions from SendQuery propagate to the caller.
        If bnisOpen = False Then
            Throw New Exception("Serialport Closed")
        Else
            SendQuery(Module1.USGName, ReturnString)
            GetIDN = ReturnString
        End If
    End Function
End Class
