''' <summary>
''' The jobs of the USG window (Action menu) against the stand-ins, where the GSP-730 measures the
''' USG's output. Every sweep has 50 points from 100 to 500 MHz.
''' </summary>
Public Class UsgformTests
    ''' <summary>
    ''' Holds the texts of the message boxes that WithUsgform's guard closes during one test.
    ''' </summary>
    Private ReadOnly Boxes As New List(Of String)

    ''' <summary>
    ''' Opens Usgform through the Action menu with the analyzer from 100 to 500 MHz, the USG at
    ''' 0 dBm and 50 points, runs Body on it once its Load has read the analyzer, and closes it.
    ''' Message boxes are closed and kept in Boxes.
    ''' </summary>
    Private Function WithUsgform(ByVal Body As Action(Of Usgform)) As MDIform
        Dim F As MDIform = Connected()
        GSP.SendCMD("meas:freq:st 100 mhz")
        GSP.SendCMD("meas:freq:stp 500 mhz")
        Dim Failure As Exception = Nothing, Shown As Boolean = False
        ' Integer.MaxValue means the guard never stops by count; it is stopped after the Action
        ' click returns.
        Dim Guard As Timer = AnswerMessageBoxes(Boxes, Integer.MaxValue)
        WhenShown("Usgform", Sub(D)
                                 Shown = True
                                 Try
                                     Dim U As Usgform = CType(D, Usgform)
                                     ' The attenuator is set to 0 dB before every body, so levels
                                     ' start from the same output.
                                     USG.SendCMD(New GGTLib.GGTLib().ADF4351_DSA(0))
                                     ' Index 3 gives the sweep whose frequencies run from index 0
                                     ' at 100 MHz to index 50 at 500 MHz.
                                     U.ComboBox2.SelectedIndex = 3
                                     Body(U)
                                 Catch ex As Exception
                                     Failure = ex
                                 End Try
                                 D.Close()
                             End Sub, Ready:=Function(D) CBool(Field(D, "SendOK")))
        ' The checks after this line rely on the click returning only once the handler above has
        ' closed Usgform.
        F.USGAsTGForGSP730ToolStripMenuItem.PerformClick()
        Guard.Stop()
        ' A failed assertion inside the timer handler is kept and rethrown here, with its original
        ' stack, so that it fails the test.
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
        ' If Usgform never appeared, the collected box texts become the failure message.
        Assert.True(Shown, String.Join(" ", Boxes))
        Return F
    End Function

    ''' <summary>
    ''' Sweeps once; with Points above 0 it presses Stop once that many points have been read.
    ''' </summary>
    Private Sub Sweep(ByVal U As Usgform, Optional ByVal Points As Integer = 0)
        ' ReadCount can still hold the last sweep's count. Stop is pressed only after the count
        ' has first dropped below Points and then reached it.
        If Points > 0 Then
            Dim Restarted As Boolean = False
            Dim T As New Timer With {.Interval = 20}
            AddHandler T.Tick, Sub()
                                   Dim Count As Integer = CInt(Field(U, "ReadCount"))
                                   If Count < Points Then Restarted = True
                                   If Restarted And Count >= Points Then
                                       T.Stop()
                                       U.Button4.PerformClick()
                                   End If
                               End Sub
            T.Start()
        End If
        ' Button1 starts a single sweep; callers read the levels right after it returns.
        U.Button1.PerformClick()
    End Sub

    Private Function Levels(ByVal U As Usgform) As Single()
        ' A copy is returned, so a later sweep that refills PeakBuff leaves earlier results
        ' unchanged.
        Return CType(CType(Field(U, "PeakBuff"), Single()).Clone(), Single())
    End Function

    <Fact>
    Public Sub ActionOpensUsgformWithTheAnalyzersValues()
        ' The analyzer's port is set back to ttyUSB1 before its settings are sent.
        GSP.PortName = "/dev/ttyUSB1"
        GSP.SendCMD("meas:refl -10")
        GSP.SendCMD("meas:refl:scale 2")
        Dim F As MDIform = WithUsgform(Sub(U)
                                           Assert.StartsWith("USG(PELNETRA-", U.Text)
                                           Assert.Equal(-10D, U.refNum.Value)
                                           Assert.Equal(100D, U.startNum.Value)
                                           Assert.Equal(500D, U.stopNum.Value)
                                           ' Analyzer scale 2 shows as "5" in Usgform's scale box.
                                           Assert.Equal("5", U.ComboBox1.Text)
                                           ' The Action item is disabled while Usgform is open;
                                           ' the checks after it show it is enabled again, and
                                           ' Timer2 running, once the form closes.
                                           Assert.False(Primary_RF.My.MyProject.Forms.MDIform.USGAsTGForGSP730ToolStripMenuItem.Enabled)
                                       End Sub)
        Assert.True(F.USGAsTGForGSP730ToolStripMenuItem.Enabled)
        Assert.True(F.Timer2.Enabled)
        ' The USG search went through RF; a GRF-1300 setting made afterwards still reaches it.
        Dim Freq As Decimal = F.rfNum.Value + 1
        F.rfNum.Value = Freq
        Assert.Equal(CStr(Freq), Ask(RF, "RF?"))
    End Sub

    <Fact>
    Public Sub SingleSweepTracesTheUSGsLevelLessTheCableLoss()
        WithUsgform(Sub(U)
                        U.refNum.Value = 0
                        ' Index 2 is 2 dB per division; it writes analyzer scale 3 (see the
                        ' reference box test below).
                        U.ComboBox1.SelectedIndex = 2
                        Sweep(U)
                        Dim L() As Single = Levels(U)
                        Dim Freqs() As Double = CType(Field(U, "usgbuff"), Double())
                        Assert.Equal(100.0, Freqs(0))
                        Assert.Equal(500.0, Freqs(50))
                        For i As Integer = 0 To 50
                            ' With the USG at 0 dBm, every reading lies between -10 and 0 dBm.
                            Assert.InRange(L(i), -10.0F, 0.0F)
                        Next
                        ' The 500 MHz point must read more than 1 dB below the 100 MHz point.
                        Assert.True(L(50) < L(0) - 1)
                        ' At 2 dB a 30-pixel division, with 0 dBm on the top line (row 30), a level L
                        ' lies 15 * -L rows lower; column 44 is halfway between points 0 and 1.
                        Dim Row As Double = 30 - 15 * (L(0) + L(1)) / 2
                        Assert.InRange(CDbl(TopTracePixel(CType(Field(U, "MP"), MyCanvas).Mybmp, 44)), Row - 2, Row + 2)
                        ' Normalize is enabled only after a complete sweep.
                        Assert.True(U.Button2.Enabled)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousSweepRepeatsUntilStop()
        WithUsgform(Sub(U)
                        Dim Phase As Integer = 0
                        Dim T As New Timer With {.Interval = 20}
                        AddHandler T.Tick, Sub()
                                               Dim Count As Integer = CInt(Field(U, "ReadCount"))
                                               ' Phase 1 sees a sweep in progress, phase 2 a
                                               ' completed one of 50 points, and phase 3 a later
                                               ' sweep under way; only then is Stop pressed.
                                               If Phase = 0 And Count < 50 Then Phase = 1
                                               If Phase = 1 And Count = 50 Then Phase = 2
                                               If Phase = 2 And Count < 50 And Count > 0 Then
                                                   Phase = 3
                                                   T.Stop()
                                                   U.Button4.PerformClick()
                                               End If
                                           End Sub
                        ' A single sweep stopped after one point runs first, then the continuous
                        ' sweep starts.
                        Sweep(U, 1)
                        T.Start()
                        ' Button5 starts the continuous sweep, and this click returns only after
                        ' Stop.
                        U.Button5.PerformClick()
                        Assert.Equal(3, Phase)
                        Assert.True(U.Button5.Enabled)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ASweepThatLosesTheAnalyzerStopsAndSaysSo()
        WithUsgform(Sub(U)
                        Dim Ticks As Integer = 0
                        Dim T As New Timer With {.Interval = 20}
                        AddHandler T.Tick, Sub()
                                               ' The analyzer's node is removed once two points
                                               ' have been read; Ticks starts counting from then.
                                               If Ticks = 0 And CInt(Field(U, "ReadCount")) >= 2 Then IO.File.Move("/dev/ttyUSB1", "/dev/ttyUSB1.gone")
                                               ' Ticks counts 20 ms timer ticks, so 500 ticks are
                                               ' the 10 s limit.
                                               If Ticks > 0 Or IO.File.Exists("/dev/ttyUSB1.gone") Then Ticks += 1
                                               ' A sweep that goes on without the analyzer is stopped after 10 s.
                                               If Ticks = 500 Then U.Button4.PerformClick()
                                           End Sub
                        Sweep(U, 1)
                        T.Start()
                        Try
                            U.Button5.PerformClick()
                        Finally
                            T.Stop()
                            ' The node is put back even when the sweep fails, so later tests find
                            ' the analyzer.
                            If IO.File.Exists("/dev/ttyUSB1.gone") Then IO.File.Move("/dev/ttyUSB1.gone", "/dev/ttyUSB1")
                        End Try
                        Assert.Contains("Connected Error!", Boxes)
                        ' The sweep must end by itself, with the error box, before the 10 s Stop.
                        Assert.True(Ticks < 500)
                    End Sub)
    End Sub

    <Fact>
    Public Sub PowerLevelLowersTheNextSweep()
        WithUsgform(Sub(U)
                        Sweep(U, 3)
                        Dim Before() As Single = Levels(U)
                        ' A 10 dB lower output must show as readings 10 dB lower, to 1 decimal
                        ' place, at the first three points.
                        U.USGPowerNum.Value = -10
                        Sweep(U, 3)
                        Dim After() As Single = Levels(U)
                        U.USGPowerNum.Value = 0
                        For i As Integer = 0 To 2
                            Assert.Equal(Before(i) - 10, After(i), 1)
                        Next
                    End Sub)
    End Sub

    <Fact>
    Public Sub NormalizeShowsLevelsRelativeToTheTarget()
        WithUsgform(Sub(U)
                        Sweep(U)
                        Dim Measured() As Single = Levels(U)
                        U.NumericUpDown1.Value = -10
                        ' With target -10, every one of the 51 normalized levels reads exactly
                        ' -10, and the unit suffix becomes " dB".
                        U.Button2.PerformClick()
                        Assert.True(U.onRB.Checked)
                        Assert.Equal(" dB", CStr(Field(U, "NorDB")))
                        Assert.All(Levels(U).Take(51), Sub(L) Assert.Equal(-10.0F, L, 3))
                        U.offRB.Checked = True
                        Assert.Equal(" dBm", CStr(Field(U, "NorDB")))
                        ' Turning normalization off restores the measured levels unchanged and the
                        ' " dBm" suffix.
                        Assert.Equal(Measured.Take(51), Levels(U).Take(51))
                        U.onRB.Checked = True
                        U.USGPowerNum.Value = -3
                        Sweep(U, 3)
                        U.USGPowerNum.Value = 0
                        ' At -3 dBm output, normalized levels read -10 - 3 = -13 at the points
                        ' swept.
                        Assert.All(Levels(U).Take(3), Sub(L) Assert.Equal(-13.0F, L, 1))
                        U.offRB.Checked = True
                    End Sub)
    End Sub

    <Fact>
    Public Sub GSPBoxSendsReferenceScaleStartAndStop()
        WithUsgform(Sub(U)
                        U.refNum.Value = -20
                        ' The reference box writes the analyzer and Usgform's own Reflevel field.
                        Assert.Equal("-20", Ask(GSP, "meas:refl?"))
                        Assert.Equal(-20.0F, CSng(Field(U, "Reflevel")))
                        U.ComboBox1.SelectedIndex = 2
                        Assert.Equal("3", Ask(GSP, "meas:refl:scale?", True))
                        U.startNum.Value = 200
                        U.stopNum.Value = 400
                        ' Start and stop reach the analyzer in kHz, so 200 MHz reads 200000.
                        Assert.Equal("200000", Ask(GSP, "meas:freq:st?"))
                        Assert.Equal("400000", Ask(GSP, "meas:freq:stp?"))
                        ' The reference level goes back to 0.
                        U.refNum.Value = 0
                    End Sub)
    End Sub

    <Fact>
    Public Sub MarkValueAndClickMoveTheMarker()
        WithUsgform(Sub(U)
                        Sweep(U, 3)
                        ' 50 steps from 100 to 500 MHz are 8 MHz apart, so 116 MHz is point (116 -
                        ' 100) / 8 = 2.
                        U.NumericUpDown2.Value = 116
                        Assert.Equal(2, CInt(Field(U, "MarkCount")))
                        ' Points lie 8 pixels apart after a 40-pixel margin, so x = 48 is point 1.
                        Click(U, 40 + 8)
                        Assert.Equal(1, CInt(Field(U, "MarkCount")))
                    End Sub)
    End Sub

    Private Sub Click(ByVal U As Usgform, ByVal X As Integer)
        ' OnMouseUp is protected, so it is invoked by reflection to raise a left-button MouseUp on
        ' PictureBox1 at (X, 100).
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(U.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, X, 100, 0)})
    End Sub

    <Fact>
    Public Sub AnotherPointCountDisablesNormalizeUntilTheSweepsCountReturns()
        WithUsgform(Sub(U)
                        Sweep(U)
                        Assert.True(U.Button2.Enabled)
                        ' A point count other than the last sweep's disables Normalize, turns
                        ' normalization off and asks for a new sweep.
                        U.ComboBox2.SelectedIndex = 2
                        Assert.False(U.Button2.Enabled)
                        Assert.True(U.offRB.Checked)
                        Assert.Contains("Please Sweep again!", Boxes)
                        U.ComboBox2.SelectedIndex = 3
                        ' Going back to the swept count re-enables Normalize without another
                        ' sweep.
                        Assert.True(U.Button2.Enabled)
                        ' A sweep stopped midway mixes new levels with old ones.
                        Sweep(U, 3)
                        Assert.False(U.Button2.Enabled)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesOneRowPerPoint()
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
        WithUsgform(Sub(U)
                        Sweep(U, 3)
                        ' A point count chosen after the sweep is for the next one.
                        U.ComboBox2.SelectedIndex = 2
                        ' The file name goes into the private combo of the dialog behind
                        ' DialogForm, and its save button is pressed.
                        WhenShown("DialogForm", Sub(D)
                                                    Dim Dialog As Object = Field(D, "owner")
                                                    CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = Path
                                                    CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                                                End Sub)
                        U.SaveToolStripButton.PerformClick()
                        Dim Rows() As String = IO.File.ReadAllLines(Path)
                        ' 51 rows come from the stopped 50-step sweep, not from the count chosen
                        ' afterwards.
                        Assert.Equal(51, Rows.Length)
                        ' Each row is the frequency in Hz, a comma and the level. The second row,
                        ' 108000000, shows the 8 MHz step.
                        Assert.Equal("100000000," & Levels(U)(0), Rows(0))
                        Assert.StartsWith("108000000,", Rows(1))
                    End Sub)
        IO.File.Delete(Path)
    End Sub

    <Fact>
    Public Sub PrintPutsThePlotOnAPage()
        Dim Folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' The page counts as printed when a new PDF appears in the user's PDF folder.
        Dim Pages As Func(Of Integer) = Function() If(IO.Directory.Exists(Folder), IO.Directory.GetFiles(Folder, "*.pdf").Length, 0)
        Dim Before As Integer = Pages()
        WithUsgform(Sub(U)
                        WhenShown("DialogForm", Sub(D) CType(Field(Field(D, "owner"), "accept_button"), Button).PerformClick())
                        U.ToolStripButton1.PerformClick()
                    End Sub)
        ' It waits up to 30 s for that file.
        Assert.True(WaitFor(Function() Pages() > Before, 30))
    End Sub

    <Fact>
    Public Sub StartStaysAtOrBelowStopAndTheMarkerStaysOnTheSweep()
        WithUsgform(Sub(U)
                        U.startNum.Value = 600
                        ' A start above stop is held at stop, 500.
                        Assert.Equal(500D, U.startNum.Value)
                        U.startNum.Value = 100
                        U.stopNum.Value = 50
                        ' A stop below start is held at start, 100, and that clamped value is what
                        ' the analyzer receives.
                        Assert.Equal(100D, U.stopNum.Value)
                        Assert.Equal("100000", Ask(GSP, "meas:freq:stp?"))
                        ' With Start equal to Stop the marker stays on the first point.
                        U.NumericUpDown2.Value = 300
                        ' With start equal to stop, any marker value is held at 100 and stays on
                        ' point 0.
                        Assert.Equal(100D, U.NumericUpDown2.Value)
                        Assert.Equal(0, CInt(Field(U, "MarkCount")))
                        U.stopNum.Value = 500
                        ' SweepPoint is read as the index of the last point.
                        Dim Last As Integer = CInt(Field(U, "SweepPoint"))
                        ' x = 10 lies left of the 40-pixel margin and gives point 0; x = 470 lies
                        ' past the plot and gives the last point.
                        Click(U, 10)
                        Assert.Equal(0, CInt(Field(U, "MarkCount")))
                        Click(U, 470)
                        Assert.Equal(Last, CInt(Field(U, "MarkCount")))
                        U.NumericUpDown2.Value = 50
                        ' Marker values outside 100 to 500 are clamped to the nearer end, moving
                        ' to the first or last point.
                        Assert.Equal(100D, U.NumericUpDown2.Value)
                        Assert.Equal(0, CInt(Field(U, "MarkCount")))
                        U.NumericUpDown2.Value = 600
                        Assert.Equal(500D, U.NumericUpDown2.Value)
                        Assert.Equal(Last, CInt(Field(U, "MarkCount")))
                    End Sub)
    End Sub
End Class
