''' <summary>
''' The jobs of the main window against the instrument stand-ins.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub ConnectMenuChecksEitherAutoOrManual()
        ' The form is the program's default instance, so its menu and connection state carries
        ' over between tests in the same process.
        Dim F As MDIform = Main()
        ' Manual and Auto act as a pair: clicking one checks it and unchecks the other.
        F.ManuToolStripMenuItem.PerformClick()
        Assert.True(F.ManuToolStripMenuItem.Checked)
        Assert.False(F.AutoToolStripMenuItem.Checked)
        F.AutoToolStripMenuItem.PerformClick()
        Assert.True(F.AutoToolStripMenuItem.Checked)
        Assert.False(F.ManuToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub GRFAutoConnectShowsTheGeneratorsState()
        Dim F As MDIform = Connected()
        ' The generator's state is set before the panel connects, so the values checked below can
        ' only come from the connect reading it back. B2:0 must show as tp2 checked and B4:1 as
        ' tp4 unchecked.
        RF.SendCMD("AF:2000000")
        RF.SendCMD("Wave:2")
        RF.SendCMD("rF:880")
        RF.SendCMD("B2:0")
        RF.SendCMD("B4:1")
        F.grfButton.PerformClick()
        Assert.True(F.GroupBox3.Visible)
        Assert.True(F.GRF1300ToolStripMenuItem.Enabled)
        ' An AF of 2000000 shows as 2 in afNum, a factor of a million.
        Assert.Equal(2D, F.afNum.Value)
        Assert.Equal(2, F.GrfWaveformCB.SelectedIndex)
        Assert.Equal(880D, F.rfNum.Value)
        Assert.True(F.tp2CheckBox.Checked)
        Assert.False(F.tp4CheckBox.Checked)
    End Sub

    <Fact>
    Public Sub ManualConnectOpensConformAndConnectsThePortChosen()
        Dim F As MDIform = Main()
        ' Both instruments are disconnected first so that the buttons have to connect again.
        F.GRF1300ToolStripMenuItem.PerformClick()
        F.GSP730ToolStripMenuItem.PerformClick()
        F.ManuToolStripMenuItem.PerformClick()
        Dim Listed As New List(Of String)
        ' The port dialog is modal, so its answer is queued on a timer before the click that opens
        ' it.
        WhenShown("Conform", Sub(D)
                                 Dim Pick As Conform = CType(D, Conform)
                                 Listed.AddRange(Pick.ComboBox1.Items.Cast(Of String))
                                 Pick.ComboBox1.Text = "/dev/ttyUSB0"
                                 Pick.Button1.PerformClick()
                             End Sub)
        F.grfButton.PerformClick()
        WhenShown("GSPConform", Sub(D)
                                    Dim Pick As GSPConform = CType(D, GSPConform)
                                    Pick.ComboBox1.Text = "/dev/ttyUSB1"
                                    Pick.Button1.PerformClick()
                                End Sub)
        F.gspButton.PerformClick()
        ' Auto is restored so that later tests sharing the window connect without dialogs.
        F.AutoToolStripMenuItem.PerformClick()
        Assert.Contains("/dev/ttyUSB0", Listed)
        Assert.True(F.GroupBox3.Visible)
        Assert.True(F.GroupBox4.Visible)
        Assert.Equal("/dev/ttyUSB0", RF.PortName)
        Assert.Equal("/dev/ttyUSB1", GSP.PortName)
    End Sub

    <Fact>
    Public Sub ConnectFailsOnAPortThatDoesNotAnswerOrDoesNotExist()
        Dim Port As New RFCOM
        ' IDName picks which instrument Connect accepts. Only ttyUSB0 passes; ttyUSB1 answers with
        ' a GSP identity.
        IDName = "GRF"
        Port.PortName = "/dev/ttyUSB2"
        Assert.False(Port.Connect())
        Port.PortName = "/dev/ttyUSB1"
        Assert.False(Port.Connect())
        Port.PortName = "/dev/ttyNONE"
        Assert.False(Port.Connect())
        Port.PortName = "/dev/ttyUSB0"
        Assert.True(Port.Connect())
    End Sub

    <Fact>
    Public Sub AQueryThatGetsNoAnswerLeavesThePortClosedForTheNext()
        Dim Port As New RFCOM With {.PortName = "/dev/ttyUSB1"}
        Dim Reply As String = ""
        Assert.True(Port.OpenCOM())
        ' The marker command gets no reply and the query times out, yet the next *IDN? still gets
        ' its answer.
        Assert.Throws(Of TimeoutException)(Function() Port.SendQuery("meas:mark:topeak 1", Reply))
        Assert.Contains("GSP", Ask(Port, "*IDN?"))
        ' The trace query reads 501 lines; *IDN? gives one.
        Assert.Throws(Of TimeoutException)(Function() Port.Send_Query("*IDN?", Reply))
        Assert.Contains("GSP", Ask(Port, "*IDN?"))
    End Sub

    <Fact>
    Public Sub GRFSettingsChangeTheGenerator()
        Dim F As MDIform = Connected()
        ' 2.5 is sent as 2500000, the same factor of a million seen on connect.
        F.afNum.Value = 2.5D
        Assert.Equal("2500000", Ask(RF, "AF?"))
        F.GrfWaveformCB.SelectedIndex = 1
        Assert.Equal("TRIANGLE", Ask(RF, "wave?"))
        F.rfNum.Value = 910.5D
        Assert.Equal("910.5", Ask(RF, "RF?"))
        ' A checked box reads back as OFF. Toggling twice covers both directions whatever the
        ' starting state.
        F.tp3CheckBox.Checked = Not F.tp3CheckBox.Checked
        Assert.Equal(If(F.tp3CheckBox.Checked, "OFF", "ON"), Ask(RF, "B3?"))
        F.tp3CheckBox.Checked = Not F.tp3CheckBox.Checked
        Assert.Equal(If(F.tp3CheckBox.Checked, "OFF", "ON"), Ask(RF, "B3?"))
    End Sub

    <Fact>
    Public Sub GSPAutoConnectShowsTheAnalyzersState()
        Dim F As MDIform = Connected()
        ' Worked values: start 100 and stop 300 MHz give center 200 and span 200. Unit 2 shows
        ' dBmV, scale 3 shows "2", and RBW setting 2 shows 300 kHz.
        GSP.SendCMD("meas:freq:st 100 mhz")
        GSP.SendCMD("meas:freq:stp 300 mhz")
        GSP.SendCMD("meas:refl -20")
        GSP.SendCMD("meas:refl:unit 2")
        GSP.SendCMD("meas:refl:scale 3")
        GSP.SendCMD("con:rbw:man 2")
        F.GSP730ToolStripMenuItem.PerformClick()
        F.gspButton.PerformClick()
        Assert.True(F.GroupBox4.Visible)
        Assert.True(F.GSP730ToolStripMenuItem.Enabled)
        Assert.Equal(100D, F.startNum.Value)
        Assert.Equal(200D, F.centerNum.Value)
        Assert.Equal(300D, F.stopNum.Value)
        Assert.Equal(200D, F.spanNum.Value)
        Assert.Equal(-20D, F.refNum.Value)
        Assert.Equal("dBmV", F.dbmCB.Text)
        Assert.Equal("2", F.scaleCB.Text)
        Assert.Equal("Manual", F.ComboBox2.Text)
        Assert.Equal("300 kHz", F.ComboBox1.Text)
    End Sub

    <Fact>
    Public Sub GSPSettingsChangeTheAnalyzerAndReadBack()
        Dim F As MDIform = Connected()
        ' Start 850 and stop 950 give center 900 and span 100. Moving the center to 1000 keeps the
        ' span, so start becomes 950; a span of 20 around 1000 then gives 990 to 1010.
        F.startNum.Value = 850
        F.stopNum.Value = 950
        Assert.Equal(900D, F.centerNum.Value)
        Assert.Equal(100D, F.spanNum.Value)
        F.centerNum.Value = 1000
        Assert.Equal(950D, F.startNum.Value)
        F.spanNum.Value = 20
        Assert.Equal(990D, F.startNum.Value)
        Assert.Equal(1010D, F.stopNum.Value)
        ' The analyzer reports frequency in kHz, so 990 MHz reads 990000.
        Assert.Equal("990000", Ask(GSP, "meas:freq:st?"))
        F.refNum.Value = -30
        Assert.Equal("-30", Ask(GSP, "meas:refl?"))
        F.dbmCB.SelectedIndex = 2
        ' Combo indices run one below the analyzer's numbers: unit index 2 reads back 3 and scale
        ' index 3 reads back 4, each as a one-byte reply.
        Assert.Equal("3", Ask(GSP, "meas:refl:unit?", True))
        F.scaleCB.SelectedIndex = 3
        Assert.Equal("4", Ask(GSP, "meas:refl:scale?", True))
        F.ComboBox2.SelectedIndex = 0
        Assert.Equal("Auto", Ask(GSP, "con:rbw:mode?"))
        F.ComboBox2.SelectedIndex = 1
        F.ComboBox1.SelectedIndex = 0
        Assert.Equal("Manual", Ask(GSP, "con:rbw:mode?"))
        Assert.Equal("1", Ask(GSP, "con:rbw?", True))
        Assert.Equal("100 kHz", F.ComboBox1.Text)
    End Sub

    <Fact>
    Public Sub CaptureShowsTheTraceWithTheCarrierPeak()
        Dim F As MDIform = Connected()
        ' 501 points over 860 to 960 MHz are 0.2 MHz apart, so the 900 MHz carrier lands on point
        ' (900 - 860) / 0.2 = 200.
        F.rfNum.Value = 900
        F.startNum.Value = 860
        F.stopNum.Value = 960
        F.refNum.Value = 0
        Dim Plot As New Bitmap(474, 304)
        ' PicForm draws its trace into Plot and is then closed, so the capture click can return.
        WhenShown("PicForm", Sub(D)
                                 CType(D, PicForm).DrawTrace(Graphics.FromImage(Plot))
                                 D.Close()
                             End Sub)
        F.Button1.PerformClick()
        ' DataStr is comma-separated with a trailing comma, which is trimmed so that no empty
        ' level is counted.
        Dim Levels() As Double = GSPPara.DataStr.TrimEnd(","c).Split(","c).Select(Function(L) Val(L)).ToArray()
        Assert.Equal(501, Levels.Length)
        Dim Peak As Integer = Array.IndexOf(Levels, Levels.Max())
        Assert.Equal(200, Peak)
        Assert.True(Levels.Max() > Levels(0) + 20)
        ' The peak's column, 40 px margin plus 400 px for 500 steps, holds trace pixels higher up
        ' than the noise floor's column at the left edge.
        Assert.True(TopTracePixel(Plot, 40 + 160) < TopTracePixel(Plot, 41) - 30)
    End Sub

    <Fact>
    Public Sub DisconnectHidesThePanelAndTheButtonConnectsAgain()
        Dim F As MDIform = Connected()
        ' These items disconnect: each one hides its panel, disables itself and clears its OK
        ' flag.
        F.GRF1300ToolStripMenuItem.PerformClick()
        Assert.False(F.GroupBox3.Visible)
        Assert.False(F.GRF1300ToolStripMenuItem.Enabled)
        Assert.False(F.GRFisOK)
        F.GSP730ToolStripMenuItem.PerformClick()
        Assert.False(F.GroupBox4.Visible)
        Assert.False(F.GSP730ToolStripMenuItem.Enabled)
        Assert.False(F.GSPisOK)
        F.grfButton.PerformClick()
        F.gspButton.PerformClick()
        Assert.True(F.GroupBox3.Visible)
        Assert.True(F.GroupBox4.Visible)
    End Sub

    <Fact>
    Public Sub LinkCheckHidesThePanelOfAnInstrumentThatIsGone()
        Dim F As MDIform = Connected()
        Dim Seen As New List(Of String)
        ' Moving the device node away makes the GRF vanish while the program runs. Of the two
        ' message boxes that follow, the second is the link error.
        IO.File.Move("/dev/ttyUSB0", "/dev/ttyUSB0.gone")
        Try
            AnswerMessageBoxes(Seen, 2)
            Assert.True(WaitFor(Function() Seen.Count = 2))
        Finally
            IO.File.Move("/dev/ttyUSB0.gone", "/dev/ttyUSB0")
        End Try
        Assert.Equal("Connected Error!", Seen(1))
        Assert.False(F.GroupBox3.Visible)
        Assert.False(F.GRF1300ToolStripMenuItem.Enabled)
        ' Only the lost instrument's panel is hidden; the analyzer's stays.
        Assert.True(F.GroupBox4.Visible)
    End Sub

    <Fact>
    Public Sub FileExitClosesTheMainWindow()
        Dim F As MDIform = Connected()
        F.ExitToolStripMenuItem.PerformClick()
        Assert.True(F.IsDisposed)
    End Sub
End Class
