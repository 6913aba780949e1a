' Main window that drives two serial instruments through the shared GSP and RF objects and
' searches ports for a USG device. Each Read routine queries an instrument and writes the replies
' into this form's controls with IsSend cleared, so the change events it raises send nothing back.
' When the user edits a control, its handler sends a command, waits, and for most settings
' re-reads the instrument so the controls show what it reports. GSPisOK and GRFisOK, together with
' shared port names such as GSPCOM and GRFCOM, decide whether a handler sends at once or first
' reconnects on the saved port. Timer2_Tick drops an instrument's panel once its port stops
' opening.
Imports System
Imports GGTLib
Imports System.Threading
Imports System.IO.Ports
''' <summary>
''' This is the main window. It has one panel per instrument, shown after that instrument connects,
''' and a one-second link check in Timer2_Tick.
''' </summary>
Public Class MDIform
    ''' <summary>
    ''' Used only to fill USGName before the USG port search.
    ''' </summary>
    Private ADF4351 As New GGTLib.GGTLib
    Private m_ChildFormNumber As Integer
    ''' <summary>
    ''' Set by GSPConnectOK or by any handler that reconnects on demand; cleared by gspButton, the
    ''' timer check and the GSP menu item. ReadFreq and Timer2_Tick act on GSP only while it is
    ''' True.
    ''' </summary>
    Public GSPisOK As Boolean = False
    Public GRFisOK As Boolean = False
    ''' <summary>
    ''' Starts False, so no control handler sends anything until a Read routine has finished. Each
    ''' Read routine clears it while writing controls, so the resulting ValueChanged and
    ''' SelectedIndexChanged events return early instead of echoing the value back.
    ''' </summary>
    Public IsSend As Boolean = False
    Public Declare Function timeGetTime& Lib "winmm.dll" ()
    ''' <summary>
    ''' These two wrappers return Stopwatch ticks and Stopwatch.Frequency and always return 1; delay
    ''' is built on them.
    ''' </summary>
    Public Shared Function QueryPerformanceCounter(ByRef X As Long) As Short
        X = Stopwatch.GetTimestamp : Return 1
    End Function
    Public Shared Function QueryPerformanceFrequency(ByRef X As Long) As Short
        X = Stopwatch.Frequency : Return 1
    End Function
    Private PerformFreq As Long
    ''' <summary>
    ''' The reply is divided by 1,000,000 for display, and afNum_ValueChanged multiplies by the same
    ''' factor on the way out: a reply of "2500000" shows 2.5 and sends "AF:2500000" back. Val reads
    ''' only the leading number, so a trailing CrLf is ignored and a non-numeric reply gives 0.
    ''' </summary>
    Public Sub ReadBaseBand()
        IsSend = False
        RF.SendQuery("AF?", GRFPara.AFStr)
        afNum.Value = Val(GRFPara.AFStr) / 1000000
        RF.SendQuery("wave?", GRFPara.WaveStr)
        ' Replies are compared after removing CrLf. Any reply other than SINE or TRIANGLE,
        ' including an empty one, selects index 2.
        If Replace(GRFPara.WaveStr, vbCrLf, "") = "SINE" Then
            GrfWaveformCB.SelectedIndex = 0
        ElseIf Replace(GRFPara.WaveStr, vbCrLf, "") = "TRIANGLE" Then
            GrfWaveformCB.SelectedIndex = 1
        Else
            GrfWaveformCB.SelectedIndex = 2
        End If
        IsSend = True
    End Sub
    Public Sub ReadRf()
        IsSend = False
        RF.SendQuery("RF?", GRFPara.RFStr)
        ' The RF reply is shown unscaled, and rfNum_ValueChanged sends the value unscaled too.
        rfNum.Value = Val(GRFPara.RFStr)
        IsSend = True
    End Sub
    Public Sub ReadTP()
        IsSend = False
        RF.SendQuery("B1?", GRFPara.B1Str)
        ' A reply of OFF ticks the box, and the tick handlers send "Bn:0" when ticked and "Bn:1"
        ' when not. A ticked box therefore stands for the OFF state in both directions. Any other
        ' reply, including an empty one, unticks it.
        If Replace(GRFPara.B1Str, vbCrLf, "") = "OFF" Then
            tp1CheckBox.Checked = True
        Else
            tp1CheckBox.Checked = False
        End If
        RF.SendQuery("B2?", GRFPara.B2Str)
        If Replace(GRFPara.B2Str, vbCrLf, "") = "OFF" Then
            tp2CheckBox.Checked = True
        Else
            tp2CheckBox.Checked = False
        End If
        RF.SendQuery("B3?", GRFPara.B3Str)
        If Replace(GRFPara.B3Str, vbCrLf, "") = "OFF" Then
            tp3CheckBox.Checked = True
        Else
            tp3CheckBox.Checked = False
        End If
        RF.SendQuery("B4?", GRFPara.B4Str)
        If Replace(GRFPara.B4Str, vbCrLf, "") = "OFF" Then
            tp4CheckBox.Checked = True
        Else
            tp4CheckBox.Checked = False
        End If
        RF.SendQuery("B5?", GRFPara.B5Str)
        If Replace(GRFPara.B5Str, vbCrLf, "") = "OFF" Then
            tp5CheckBox.Checked = True
        Else
            tp5CheckBox.Checked = False
        End If
        IsSend = True
    End Sub
    Public Sub ReadFreq()
        IsSend = False
        ' Of the GSP reads, only this one checks GSPisOK; the others query whatever the flag says.
        If GSPisOK Then
            GSP.SendQuery("meas:freq:st?", GSPPara.StarStr)
            ' Each frequency reply is divided by 1000 for display, while the Send routines send
            ' the shown value followed by " mhz". For example, a reply of "2400000" shows 2400,
            ' and a later edit sends "meas:freq:cen 2400 mhz".
            startNum.Value = Val(GSPPara.StarStr) / 1000
            GSP.SendQuery("meas:freq:cen?", GSPPara.CenStr)
            centerNum.Value = Val(GSPPara.CenStr) / 1000
            GSP.SendQuery("meas:freq:stp?", GSPPara.StopStr)
            stopNum.Value = Val(GSPPara.StopStr) / 1000
            GSP.SendQuery("meas:span?", GSPPara.SpanStr)
            spanNum.Value = Val(GSPPara.SpanStr) / 1000
        End If
        IsSend = True
    End Sub
    Public Sub ReadAmpl()
        IsSend = False
        GSP.SendQuery("meas:refl?", GSPPara.ReflStr)
        refNum.Value = Val(GSPPara.ReflStr)
        GSP.SendQuery("meas:refl:unit?", GSPPara.DbmStr, 1, ReadCount:=1)
        ' The instrument numbers units from 1 and the list from 0: a reply of "2" selects index 1,
        ' and SendDbm adds the 1 back. A reply whose Val is 0 gives index -1, which clears the
        ' selection.
        dbmCB.SelectedIndex = Val(GSPPara.DbmStr) - 1
        IsSend = True
    End Sub
    Public Sub ReadBW()
        IsSend = False
        GSP.SendQuery("con:rbw:mode?", GSPPara.RbwStr)
        ' With CompareMethod.Text, InStr returns the position of "Auto" ignoring case, and any
        ' nonzero position counts as True. Setting ComboBox2 here fires its handler, which changes
        ' visibility but sends nothing because IsSend is False.
        If InStr(GSPPara.RbwStr, "Auto", CompareMethod.Text) Then
            ComboBox2.SelectedIndex = 0
        Else
            ComboBox2.SelectedIndex = 1
        End If

        ' This uses the same 1-based to 0-based mapping as the unit list. The reply reuses
        ' GSPPara.RbwStr, overwriting the mode reply that was read above.
        GSP.SendQuery("con:rbw?", GSPPara.RbwStr, 1, ReadCount:=1)
        ComboBox1.SelectedIndex = Val(GSPPara.RbwStr) - 1
        IsSend = True

    End Sub
    Public Sub ReadScale()
        IsSend = False
        GSP.SendQuery("meas:refl:scale?", GSPPara.ScaleStr, 1, ReadCount:=1)
        scaleCB.SelectedIndex = Val(GSPPara.ScaleStr) - 1
        IsSend = True
    End Sub
    Public Sub SendBw()
        ' The 10 ms wait comes before the re-read, so ComboBox1 shows the value the instrument
        ' reports. Because ReadBW clears IsSend while writing, the re-read does not trigger
        ' another send.
        GSP.SendCMD("con:rbw:man " & CStr(ComboBox1.SelectedIndex + 1))
        delay(10)
        ReadBW()
    End Sub
    Public Sub SendBwMode()
        ' SendBwMode and SendScale neither wait nor re-read, so their controls keep the user's
        ' choice.
        GSP.SendCMD("con:rbw:Auto")
    End Sub
    Public Sub SendCenter()
        ' ReadFreq refreshes start, center, stop and span together, not only the field that was
        ' sent.
        GSP.SendCMD("meas:freq:cen " & CStr(centerNum.Value) & " mhz")
        delay(10)
        ReadFreq()
    End Sub
    Public Sub SendStart()
        GSP.SendCMD("meas:freq:st " & CStr(startNum.Value) & " mhz")
        delay(10)
        ReadFreq()
    End Sub
    Public Sub SendStop()
        GSP.SendCMD("meas:freq:stp " & CStr(stopNum.Value) & " mhz")
        delay(10)
        ReadFreq()
    End Sub
    Public Sub SendSpan()
        GSP.SendCMD("meas:span " & CStr(spanNum.Value) & " mhz")
        delay(10)
        ReadFreq()
    End Sub
    Public Sub SendRef()
        GSP.SendCMD("meas:refl " & CStr(refNum.Value))
        delay(10)
        ReadAmpl()
    End Sub
    Public Sub SendDbm()
        GSP.SendCMD("meas:refl:unit " & CStr(dbmCB.SelectedIndex + 1))
        delay(10)
        ReadAmpl()
    End Sub
    Public Sub SendScale()
        GSP.SendCMD("meas:refl:scale " & CStr(scaleCB.SelectedIndex + 1))
    End Sub
    Private Sub MDIform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Links are closed only when IDName holds a name, which the connect buttons and the USG
        ' menu item set. The MDI children are closed afterwards either way.
        If IDName <> "" Then
            RF.Disconnect()
            GSP.Disconnect()
        End If
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub grfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grfButton.Click
        IDName = "GRF"
        ' The flag is cleared and RF disconnected before the attempt, so if the search fails the
        ' flag stays False and the timer skips the RF check.
        GRFisOK = False
        RF.Disconnect()
        ToolStripStatusLabel1.ForeColor = Color.Yellow
        ToolStripStatusLabel1.Text = "It's Loading ......"

        ' Auto mode scans the ports; manual mode hands the connection to the Conform dialog, shown
        ' modally. The status label is set to "OK" after either path returns, whatever the
        ' outcome.
        If AutoToolStripMenuItem.Checked = True Then
            If AutoConnect("GRF") = True Then
                GRFCOM = COMPortName
                GRFConnectOK()
            Else
                MsgBox("ERROR!")
            End If
        Else
            Conform.ShowDialog(Me)
        End If
        ToolStripStatusLabel1.ForeColor = Color.Green
        ToolStripStatusLabel1.Text = "OK"
    End Sub
    ''' <summary>
    ''' The flag is set and the reads are done before the panel is shown, so the controls already
    ''' hold the instrument's values. IsSend is True once the last read finishes, so later edits are
    ''' sent.
    ''' </summary>
    Public Sub GRFConnectOK()
        GRFisOK = True
        GRF1300ToolStripMenuItem.Enabled = True
        ReadBaseBand()
        ReadRf()
        ReadTP()
        GroupBox3.Visible = True
    End Sub
    Public Sub GSPConnectOK()
        ' GSPisOK must be set before ReadFreq runs, since ReadFreq skips its queries while the
        ' flag is False.
        GSPisOK = True
        GSP730ToolStripMenuItem.Enabled = True
        ReadFreq()
        ReadAmpl()
        ReadScale()
        ReadBW()
        GroupBox4.Visible = True
    End Sub
    Private Sub gspButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gspButton.Click
        ToolStripStatusLabel1.ForeColor = Color.Black
        ToolStripStatusLabel1.Text = "It's Loading ......"
        IDName = "GSP"
        GSPisOK = False
        If AutoToolStripMenuItem.Checked = True Then
            If AutoConnect("GSP") = True Then
                GSPCOM = COMPortName
                GSPConnectOK()
            Else
                MsgBox("ERROR!")
            End If
        Else
            GSPConform.ShowDialog(Me)
        End If
        ToolStripStatusLabel1.ForeColor = Color.Green
        ToolStripStatusLabel1.Text = "OK"
    End Sub
    ''' <summary>
    ''' Tries each name in the order GetPortNames returns them and stops at the first port where
    ''' Connect returns True, recording it in COMPortName. With no ports, or no success, it returns
    ''' False and leaves COMPortName unchanged. "GSP" drives the GSP object; "USG" and any other
    ''' value, including "GRF", drive RF.
    ''' </summary>
    Public Function AutoConnect(ByVal Md As String) As Boolean
        Dim myArray() As String = System.IO.Ports.SerialPort.GetPortNames
        Dim portname As String
        For Each portname In myArray
            If Md = "GSP" Then
                GSP.PortName = portname
                If GSP.Connect Then
                    COMPortName = portname
                    Return True
                End If
            ElseIf Md = "USG" Then
                RF.PortName = portname
                If RF.Connect Then
                    COMPortName = portname
                    Return True
                End If
            Else
                RF.PortName = portname
                If RF.Connect Then
                    COMPortName = portname
                    Return True
                End If
            End If

        Next
        Return False
    End Function
    Public Sub ReadGRF()

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ManuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManuToolStripMenuItem.Click
        ' The Manu and Auto items are kept mutually exclusive, and the connect buttons read only
        ' the Auto check.
        AutoToolStripMenuItem.Checked = False
        ManuToolStripMenuItem.Checked = True
    End Sub

    Private Sub AutoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoToolStripMenuItem.Click
        AutoToolStripMenuItem.Checked = True
        ManuToolStripMenuItem.Checked = False

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub centerNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles centerNum.ValueChanged
        ' This pattern repeats in the GSP handlers below. The change is ignored while IsSend is
        ' False. If GSP is connected, the value is sent at once; otherwise the handler reconnects
        ' on the port saved in GSPCOM, sets the flag and sends. A reconnect made here sets only
        ' the flag and leaves the panel and menu item as they are.
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendCenter()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendCenter()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub startNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles startNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendStart()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendStart()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub stopNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendStop()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendStop()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub spanNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spanNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendSpan()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendSpan()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub refNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendRef()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendRef()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub dbmCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dbmCB.SelectedIndexChanged
        ' DoEvents runs before the IsSend check, so it also runs while ReadAmpl is writing the
        ' list. Pending window messages, including other handlers, can run inside this call.
        System.Windows.Forms.Application.DoEvents()
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendDbm()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendDbm()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub GroupBox8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter

    End Sub

    Private Sub scaleCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scaleCB.SelectedIndexChanged
        System.Windows.Forms.Application.DoEvents()
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendScale()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendScale()
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim IdStr As String = ""
        ' The trace is read first, and Mid from position 2 drops the reply's first character:
        ' "X1,2" becomes "1,2". The RBW and sweep replies are also stored in GSPPara before
        ' PicForm is shown modally. IdStr is local and is dropped when the handler ends.
        GSP.Send_Query("meas:tra:read? 1", GSPPara.DataStr)
        GSPPara.DataStr = Mid(GSPPara.DataStr, 2)
        GSP.SendQuery("*IDN?", IdStr)
        GSP.SendQuery("con:rbw?", GSPPara.RbwStr, 1, ReadCount:=1)
        GSP.SendQuery("*IDN?", IdStr)
        GSP.SendQuery("con:swt?", GSPPara.SwtStr, 4)
        GSP.SendQuery("*IDN?", IdStr)
        PicForm.ShowDialog(Me)
    End Sub

    Private Sub MDIform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One 80×20 region at the origin is shared by five numeric controls, clipping each of them
        ' to that area. The panels stay hidden and the menu items disabled until the matching
        ' ConnectOK routine shows them.
        Dim rect As New Rectangle(0, 0, 80, 20)
        Dim myRegion As Region = New Region(rect)
        startNum.Region = myRegion
        stopNum.Region = myRegion
        centerNum.Region = myRegion
        spanNum.Region = myRegion
        refNum.Region = myRegion
        Me.Text = "Primary RF (1.5.4.0)"
        GroupBox3.Visible = False
        GroupBox4.Visible = False
        GRF1300ToolStripMenuItem.Enabled = False
        GSP730ToolStripMenuItem.Enabled = False
    End Sub

    Private Sub USGAsTGForGSP730ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USGAsTGForGSP730ToolStripMenuItem.Click
        Try
            ' The link check is stopped while ports are searched. After a successful search it
            ' stays off until the USG window closes; a failed one turns it back on.
            Timer2.Enabled = False
            USGAsTGForGSP730ToolStripMenuItem.Enabled = False
            ToolStripStatusLabel1.Text = "It's connecting to USG!"
            ' IDName is set before the search, and TitleName copies it only when the USG search
            ' succeeds.
            IDName = "PELNETRA-"
            USGName = ADF4351.ADF4351_USG()
            If AutoConnect("USG") = True Then
                USGCOM = COMPortName
                TitleName = IDName
                ' Once the USG port is found, the link is closed at once, leaving only the port
                ' name in USGCOM for Usgform.
                USG.Disconnect()
            Else
                ToolStripStatusLabel1.Text = "Connected Error!"
            End If
            ' The search above used RF, so RF is pointed back at the GRF-1300's port.
            If GRFisOK Then RF.PortName = GRFCOM : RF.OpenCOM()
            ToolStripStatusLabel1.Text = "It's connecting to GSP-730!"
            IDName = "GSP"
            If AutoConnect("GSP") = True Then
                GSPCOM = COMPortName
                ToolStripStatusLabel1.Text = "Success!"
            Else
                ToolStripStatusLabel1.Text = "Connected Error!"
            End If

            ' These checks read the shared USGCOM and GSPCOM, which the searches here set only on
            ' success, so a value left from an earlier connection also passes. The timer and this
            ' menu item are re-enabled only in the failure branches.
            If USGCOM <> "" And GSPCOM <> "" Then
                Timer2.Enabled = False
                System.Windows.Forms.Application.DoEvents()
            ElseIf USGCOM = "" Then
                MsgBox("USG Connected Error!")
                USGAsTGForGSP730ToolStripMenuItem.Enabled = True
                Timer2.Enabled = True
            ElseIf GSPCOM = "" Then
                MsgBox("GSP Connected Error!")
                USGAsTGForGSP730ToolStripMenuItem.Enabled = True
                Timer2.Enabled = True
            End If
        Catch ex As Exception
        End Try
        ' This sits outside the Try block, so the dialog still opens after an exception above was
        ' swallowed, as long as both port names are non-empty.
        If USGCOM <> "" And GSPCOM <> "" Then Usgform.ShowDialog()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Choosing Auto hides the manual list and sends auto mode. Any other choice only reveals
        ' ComboBox1; manual mode reaches the instrument when a bandwidth is picked there, through
        ' "con:rbw:man". The visibility changes happen whether or not IsSend is set.
        If ComboBox2.Text = "Auto" Then
            Label14.Visible = False
            ComboBox1.Visible = False
            If IsSend = True Then
                If GSPisOK Then
                    SendBwMode()
                Else
                    GSP.PortName = GSPCOM
                    If GSP.Connect Then
                        GSPisOK = True
                        SendBwMode()
                    Else
                        MsgBox("Connected Error!")

                    End If
                End If
            End If
        Else
            Label14.Visible = True
            ComboBox1.Visible = True


        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If IsSend = False Then Exit Sub
        If GSPisOK Then
            SendBw()
        Else
            GSP.PortName = GSPCOM
            If GSP.Connect Then
                GSPisOK = True
                SendBw()
            Else
                MsgBox("Connected Error!")

            End If

        End If
    End Sub

    Private Sub afNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles afNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            ' The value is converted to Double and multiplied by 1,000,000, the inverse of
            ' ReadBaseBand's scaling: 0.5 becomes "AF:500000".
            RF.SendCMD("AF:" & CStr(Convert.ToDouble(afNum.Value) * 1000000))
        Else
            ' The reconnect uses GRFCOM, which grfButton saves on a successful auto search. The
            ' RF-side handlers below follow the same pattern.
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                RF.SendCMD("AF:" & CStr(Convert.ToDouble(afNum.Value) * 1000000))
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GrfWaveformCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrfWaveformCB.SelectedIndexChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            ' The list index is sent as it stands: 0 for SINE and 1 for TRIANGLE, matching how
            ' ReadBaseBand maps the replies.
            RF.SendCMD("Wave:" & CStr(GrfWaveformCB.SelectedIndex))
        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                RF.SendCMD("Wave:" & CStr(GrfWaveformCB.SelectedIndex))
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub rfNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rfNum.ValueChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            RF.SendCMD("rF:" & CStr(rfNum.Value))
        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                RF.SendCMD("rF:" & CStr(rfNum.Value))
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    ''' <summary>
    ''' A tick sends B1:0 and an untick sends B1:1, matching ReadTP's OFF mapping. The tp2 to tp5
    ''' handlers repeat this for B2 to B5.
    ''' </summary>
    Private Sub tp1CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tp1CheckBox.CheckedChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            If tp1CheckBox.Checked = True Then
                RF.SendCMD("B1:0")
            Else
                RF.SendCMD("B1:1")
            End If

        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                If tp1CheckBox.Checked = True Then
                    RF.SendCMD("B1:0")
                Else
                    RF.SendCMD("B1:1")
                End If
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub tp2CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tp2CheckBox.CheckedChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            If tp2CheckBox.Checked = True Then
                RF.SendCMD("B2:0")
            Else
                RF.SendCMD("B2:1")
            End If

        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                If tp2CheckBox.Checked = True Then
                    RF.SendCMD("B2:0")
                Else
                    RF.SendCMD("B2:1")
                End If
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub tp3CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tp3CheckBox.CheckedChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            If tp3CheckBox.Checked = True Then
                RF.SendCMD("B3:0")
            Else
                RF.SendCMD("B3:1")
            End If

        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                If tp3CheckBox.Checked = True Then
                    RF.SendCMD("B3:0")
                Else
                    RF.SendCMD("B3:1")
                End If
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub tp4CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tp4CheckBox.CheckedChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            If tp4CheckBox.Checked = True Then
                RF.SendCMD("B4:0")
            Else
                RF.SendCMD("B4:1")
            End If
        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                If tp4CheckBox.Checked = True Then
                    RF.SendCMD("B4:0")
                Else
                    RF.SendCMD("B4:1")
                End If
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub tp5CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tp5CheckBox.CheckedChanged
        If IsSend = False Then Exit Sub
        If GRFisOK Then
            If tp5CheckBox.Checked = True Then
                RF.SendCMD("B5:0")
            Else
                RF.SendCMD("B5:1")
            End If

        Else
            RF.PortName = GRFCOM
            If RF.Connect Then
                GRFisOK = True
                If tp5CheckBox.Checked = True Then
                    RF.SendCMD("B5:0")
                Else
                    RF.SendCMD("B5:1")
                End If
            Else
                MsgBox("Connected Error!")

            End If
        End If
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        ' Both links are closed, but the flags, panels and menu items are left unchanged, so the
        ' timer keeps checking any instrument whose flag is still set.
        RF.Disconnect()
        GSP.Disconnect()
    End Sub

    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The timer is switched off during the check so it cannot tick again while a message box
        ' is open. It is turned back on only at the end.
        Timer2.Enabled = False

        If GSPisOK Then
            ' When OpenCOM fails, the panel is hidden, the menu item disabled, the flag cleared
            ' and the link closed. Later edits then take the reconnect path, and the timer stops
            ' checking this instrument.
            If Not GSP.OpenCOM Then
                GroupBox4.Visible = False
                GSP730ToolStripMenuItem.Enabled = False
                GSPisOK = False
                GSP.Disconnect()
                MsgBox("Connected Error!")

            End If
        End If
        If GRFisOK Then
            If Not RF.OpenCOM Then
                GroupBox3.Visible = False
                GRF1300ToolStripMenuItem.Enabled = False
                GRFisOK = False
                RF.Disconnect()
                MsgBox("Connected Error!")

            End If
        End If
        Timer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Waits on the calling thread in 1 ms sleeps until the elapsed milliseconds reach Delay_mS, so
    ''' the form handles no messages during the wait. Zero or a negative value returns without
    ''' sleeping. Example: with a frequency of 10,000,000, 100,000 ticks give 1000 × 100,000 /
    ''' 10,000,000 = 10 ms. The Double quotient is rounded when stored in the Long.
    ''' </summary>
    Public Sub delay(ByVal Delay_mS As Integer)
        Dim PerformStart As Long
        Dim end_time As Long
        Dim Elapsed As Long
        Try
            ' The frequency is read again on each call and kept in the PerformFreq field.
            Call QueryPerformanceFrequency(PerformFreq)
            Call QueryPerformanceCounter(PerformStart)
            Do While (Elapsed < Delay_mS)
                System.Threading.Thread.Sleep(1)
                Call QueryPerformanceCounter(end_time)
                Elapsed = 1000 * (end_time - PerformStart) / PerformFreq
            Loop
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Undoes GRFConnectOK: hides the panel, clears the flag, disables this item and closes RF,
    ''' after which the timer skips the RF check.
    ''' </summary>
    Private Sub GRF1300ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRF1300ToolStripMenuItem.Click
        GroupBox3.Visible = False
        GRFisOK = False
        GRF1300ToolStripMenuItem.Enabled = False
        RF.Disconnect()
    End Sub

    ''' <summary>
    ''' Does the same for GSP, undoing GSPConnectOK.
    ''' </summary>
    Private Sub GSP730ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GSP730ToolStripMenuItem.Click
        GroupBox4.Visible = False
        GSPisOK = False
        GSP730ToolStripMenuItem.Enabled = False
        GSP.Disconnect()
    End Sub
End Class
