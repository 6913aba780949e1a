''' <summary>
''' The program's shared state: the three instrument links and the names the connect searches
''' set and read.
''' </summary>
Public Module Module1
    Public RF As New RFCOM
    Public GSP As New RFCOM
    Public USG As New USGCOMport
    Public IDName As String = ""
    Public USGName As String = ""
    Public COMPortName As String = ""
    Public GRFCOM As String = ""
    Public GSPCOM As String = ""
    Public USGCOM As String = ""
    Public TitleName As String = ""
End Module

''' <summary>
''' The last replies read from the GRF-1300.
''' </summary>
Public Module GRFPara
    Public AFStr, WaveStr, RFStr, B1Str, B2Str, B3Str, B4Str, B5Str As String
End Module

''' <summary>
''' The last replies read from the GSP-730; Capture stores the trace, RBW and sweep time here.
''' </summary>
Public Module GSPPara
    Public StarStr, CenStr, StopStr, SpanStr, ReflStr, DbmStr, RbwStr, ScaleStr, DataStr, SwtStr As String
End Module
