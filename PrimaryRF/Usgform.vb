' Runs a frequency sweep that pairs two serial instruments: USG is a source tuned point by point
' through the ADF4351 object's register commands, and GSP is an analyzer whose center follows at
' the source frequency plus 45 MHz and whose peak-marker level is read back at each point. The
' sweep code fills usgbuff with frequencies in MHz, Actualvalue with raw readings and PeakBuff
' with what is shown, which is either the raw reading or the reading plus a per-point offset in
' NormalBuff. DrawRect renders PeakBuff onto a 400×240 grid in an off-screen bitmap and is called
' by nearly every handler. Load must finish, setting SendOK, before control handlers send commands
' to the instruments.
Imports System.IO

Public Class Usgform
    ''' <summary>
    ''' Supplies the command strings sent to USG: R4, R1 and R0 tune it to a frequency and DSA sets
    ''' its power.
    ''' </summary>
    Dim ADF4351 As New GGTLib.GGTLib
    ''' <summary>
    ''' All point arrays have upper bound 400, so they hold 401 entries and fit the largest sweep of
    ''' 400 steps plus its end point.
    ''' </summary>
    Dim PeakBuff(400) As Single
    Dim usgbuff(400) As Double


    ''' <summary>
    ''' Raw level read at each point, kept apart from PeakBuff so that normalization can be switched
    ''' on and off without sweeping again.
    ''' </summary>
    Dim Actualvalue(400) As Single
    ''' <summary>
    ''' Per-point offset, set to the target level minus the raw reading when the reference is taken.
    ''' </summary>
    Dim NormalBuff(400) As Single
    Dim MYpen As New Pen(Color.White, 1)
    Dim mFont As New Font("Arial", 8)
    Dim mBrush As New SolidBrush(Color.White)
    ''' <summary>
    ''' Number of points read so far in the current sweep, capped at SweepPoint. DrawRect draws
    ''' segments only up to this count, so a partial sweep shows a partial trace.
    ''' </summary>
    Dim ReadCount As Integer = 0
    Dim Reflevel As Single
    Dim StopRead As Boolean = False
    ''' <summary>
    ''' True until the first point above 105 MHz switches the span, so Span100 is sent at most once
    ''' per sweep.
    ''' </summary>
    Dim Spanze As Boolean = True
    ''' <summary>
    ''' Stays False during Load so that control values set from the instrument's replies are not
    ''' sent straight back to it.
    ''' </summary>
    Dim SendOK As Boolean = False
    ''' <summary>
    ''' Set before Load reads the start and stop values, so their handlers do clamp those values but
    ''' send nothing while SendOK is still False.
    ''' </summary>
    Dim ShowOK As Boolean = False
    ''' <summary>
    ''' Unit suffix for the marker readout: dBm for raw levels and dB for normalized ones.
    ''' </summary>
    Dim NorDB As String = " dBm"
    ''' <summary>
    ''' A new canvas is made on each DrawRect call. PrintPage prints whatever bitmap was drawn last.
    ''' </summary>
    Dim MP As MyCanvas
    Dim PenColor As System.Drawing.Color
    Dim BackColors As System.Drawing.Color
    Dim DWidth As Single
    Dim DHeight As Single
    ''' <summary>
    ''' Marker index into usgbuff and PeakBuff, kept within 0..SweepPoint by the marker controls.
    ''' </summary>
    Dim MarkCount As Integer = 0
    Dim WavePoint As Integer = 400
    Dim SweepPoint As Integer = 400
    Dim readOK As Boolean = False


    Public Sub ZeroSpan()
        GSP.SendCMD("meas:span 50 mhz")
    End Sub
    Public Sub ToPeak()
        GSP.SendCMD("meas:mark:topeak 1")

    End Sub

    Public Sub Span100()
        GSP.SendCMD("meas:span 100 mhz")
        Spanze = False
    End Sub

    ''' <summary>
    ''' Draws the labels in screen coordinates first. It then moves the origin to (40,270) and flips
    ''' the Y axis, so the plot frame runs 0..400 across and 0..240 upward. A new canvas is built on
    ''' each call, so colors and size changed by the print code take effect on the next call.
    ''' </summary>
    Public Sub DrawRect(ByVal Pic As Graphics)
        Dim v, h, x1, x2 As Integer
        Dim y1, y2 As Single

        MP = New MyCanvas(DWidth, DHeight, BackColors)
        MP.MyGraphic.Clear(BackColors)
        MYpen.Color = PenColor
        mBrush.Color = PenColor
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        MP.MyGraphic.DrawString("Ref:" & GSPPara.ReflStr, mFont, mBrush, 40, 15)
        ' Nine level labels, one per horizontal grid line. With ref -10 and scale 10 they read
        ' -10, -20 … -90 from top to bottom.
        For v = 20 To 260 Step 30
            MP.MyGraphic.DrawString(CStr(refNum.Value - (v - 20) / 30 * Val(ComboBox1.Text)), mFont, mBrush, 10, v)
        Next
        ' usgbuff holds MHz, so the marker frequency is shown without conversion.
        MP.MyGraphic.DrawString("Mark1: " & CStr(usgbuff(MarkCount)) & " MHz  " & PeakBuff(MarkCount) & NorDB, mFont, mBrush, 250, 15)
        MP.MyGraphic.DrawString("Start: " & CStr(usgbuff(0)) & " MHz  ", mFont, mBrush, 50, 275)
        MP.MyGraphic.DrawString("Stop: " & CStr(usgbuff(SweepPoint)) & " MHz  ", mFont, mBrush, 360, 275)
        MP.MyGraphic.TranslateTransform(40, 270)
        MP.MyGraphic.ScaleTransform(1, -1)
        MP.MyGraphic.DrawRectangle(MYpen, 0, 0, 400, 240)
        MYpen.DashStyle = Drawing2D.DashStyle.Dash

        ' Ten 40-pixel divisions across and eight 30-pixel divisions up, matching the label
        ' spacing.
        For v = 0 To 400 Step 40
            MP.MyGraphic.DrawLine(MYpen, v, 0, v, 240)
        Next
        For h = 0 To 240 Step 30
            MP.MyGraphic.DrawLine(MYpen, 0, h, 400, h)
        Next
        ' The trace uses its own pen. MYpen is given PenColor again at the start of the next call.
        MYpen = New Pen(Color.GreenYellow, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        If ReadCount >= 1 Then
            For v = 0 To ReadCount - 1
                ' A level equal to Reflevel sits on the top line and each 30-pixel division is the
                ' chosen scale, as the labels say. With Reflevel -10, scale 10 and a peak of
                ' -50 dBm, y = 240 + 30 * -40 / 10 = 120, mid-screen. Values outside the frame
                ' are clamped to it.
                y1 = 240 + 30 * (PeakBuff(v) - Reflevel) / Val(ComboBox1.Text)
                If y1 > 240 Then y1 = 240
                If y1 < 0 Then y1 = 0
                y2 = 240 + 30 * (PeakBuff(v + 1) - Reflevel) / Val(ComboBox1.Text)
                If y2 > 240 Then y2 = 240
                If y2 < 0 Then y2 = 0
                ' Point n lands at n * 400 / SweepPoint pixels: 400 points give 1 px each, 50
                ' points give 8 px each.
                x1 = v * (400 / SweepPoint)
                x2 = (v + 1) * (400 / SweepPoint)
                MP.MyGraphic.DrawLine(MYpen, x1, y1, x2, y2)
            Next
            ' The marker is drawn as a small caret whose tip sits on the trace, clamped to the
            ' frame like the trace.
            y1 = 240 + 30 * (PeakBuff(MarkCount) - Reflevel) / Val(ComboBox1.Text)
            If y1 > 240 Then y1 = 240
            If y1 < 0 Then y1 = 0
            MYpen.Color = PenColor
            MYpen.DashStyle = Drawing2D.DashStyle.Solid
            x1 = MarkCount * (400 / SweepPoint)
            MP.MyGraphic.DrawLine(MYpen, x1 - 3, y1 + 3, x1, y1)
            MP.MyGraphic.DrawLine(MYpen, x1, y1, x1 + 3, y1 + 3)
            ' Undoes the flip so the "1" text is upright. Its Y value is negated to stay above the
            ' caret tip.
            MP.MyGraphic.ScaleTransform(1, -1)
            MP.MyGraphic.DrawString("1", mFont, mBrush, x1 - 3, -y1 - 15)
        End If
        My.Application.DoEvents()
        ' The finished bitmap is copied in one step, so the target never shows a half-drawn frame.
        Pic.DrawImage(MP.Mybmp, 0, 0)
    End Sub
    Public Sub DrawString(ByVal Pic As Graphics)

        ' Writes the marker text for the entry at ReadCount at the top-left corner of the given
        ' surface.
        Pic.DrawString("Mark1: " & CStr(usgbuff(ReadCount)) & " MHz  " & PeakBuff(ReadCount) & NorDB, mFont, mBrush, 0, 0)
    End Sub

    ''' <summary>
    ''' Sweeps the frequencies in c from index 0 to SweepPoint and stores raw levels. Before the
    ''' loop it sets the span, moves the analyzer and tunes the source to the first frequency, then
    ''' waits so that the first reading has settled. Button4 or an error ends the sweep early.
    ''' </summary>
    Public Sub ReadPeak(ByVal c As Double())
        Dim n As Integer = 0
        Dim DBvalue As String = ""

        Try
            GSP.SendCMD("meas:span 100 mhz")
            GSP.Delay(1000)
            ' The analyzer is always centered 45 MHz above the source frequency. For example, a
            ' source at 100 MHz is centered at 145 MHz.
            GSP.SendCMD("meas:freq:cen " & CStr(c(0) + 45) & " mhz")
            GSP.Delay(1000)
            GSP.Delay(1000)
            USG.SendCMD(ADF4351.ADF4351_R4(c(0)))
            USG.SendCMD(ADF4351.ADF4351_R1(c(0)))
            USG.SendCMD(ADF4351.ADF4351_R0(c(0)))
            GSP.Delay(1000)
            ReadCount = 0
            readOK = False
            ' Disabled during the sweep, so a reference cannot be taken from a sweep that is still
            ' running.
            Button2.Enabled = False
            For n = 0 To SweepPoint



                ' Jumps past the lines that set readOK and re-enable Button2, so an aborted sweep
                ' cannot be used as a normalization reference. The partial trace is still drawn.
                If StopRead = True Then GoTo ShowWave
                If Spanze And c(n) > 105 Then Span100()
                ' Registers are sent in R4, R1, R0 order at every point, the same order used for
                ' the first point.
                USG.SendCMD(ADF4351.ADF4351_R4(c(n)))
                USG.SendCMD(ADF4351.ADF4351_R1(c(n)))
                USG.SendCMD(ADF4351.ADF4351_R0(c(n)))
                GSP.SendCMD("meas:freq:cen " & CStr(c(n) + 45) & " mhz")
                ' The waits give the analyzer time to settle after retuning and after the peak
                ' search, before the level is queried.
                GSP.Delay(300)
                GSP.SendCMD("meas:mark:topeak 1")

                GSP.Delay(100)

                GSP.SendQuery("meas:mark:norm:level 1?", DBvalue)
                ' Val reads the leading number of the reply, so any trailing unit text is ignored
                ' and a non-numeric reply gives 0.
                PeakBuff(n) = Val(DBvalue)
                Actualvalue(n) = Val(DBvalue)
                If ReadCount < SweepPoint Then
                    ReadCount = ReadCount + 1
                End If
            Next
            Button2.Enabled = True
            readOK = True
ShowWave:
            My.Application.DoEvents()
            DrawRect(PictureBox1.CreateGraphics)
        Catch ex As Exception
            ' Setting StopRead also ends the repeat loop in Button5_Click after a communication
            ' failure.
            StopRead = True
            MsgBox("Connected Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as ReadPeak, but each shown level has the stored offset added. For
    ''' example, if the reference read -20 with a target of 0, NormalBuff is 20, so a later reading
    ''' of -23 is shown as -3 dB.
    ''' </summary>
    Public Sub ReadNormalPeak(ByVal c As Double())
        Dim n As Integer = 0
        Dim DBvalue As String = ""

        Try
            GSP.SendCMD("meas:span 100 mhz")
            GSP.Delay(1000)
            USG.SendCMD(ADF4351.ADF4351_R4(c(0)))
            USG.SendCMD(ADF4351.ADF4351_R1(c(0)))
            USG.SendCMD(ADF4351.ADF4351_R0(c(0)))
            GSP.SendCMD("meas:freq:cen " & CStr(c(0) + 45) & " mhz")
            GSP.Delay(1000)


            ReadCount = 0
            readOK = False
            Button2.Enabled = False
            For n = 0 To SweepPoint


                If StopRead = True Then GoTo ShowWave
                If Spanze And c(n) > 105 Then Span100()
                USG.SendCMD(ADF4351.ADF4351_R4(c(n)))
                USG.SendCMD(ADF4351.ADF4351_R1(c(n)))
                USG.SendCMD(ADF4351.ADF4351_R0(c(n)))
                GSP.SendCMD("meas:freq:cen " & CStr(c(n) + 45) & " mhz")
                GSP.Delay(300)
                GSP.SendCMD("meas:mark:topeak 1")
                GSP.Delay(100)

                GSP.SendQuery("meas:mark:norm:level 1?", DBvalue)
                Actualvalue(n) = Val(DBvalue)
                PeakBuff(n) = Val(DBvalue) + NormalBuff(n)
                If ReadCount < SweepPoint Then
                    ReadCount = ReadCount + 1
                End If
            Next
            readOK = True
            Button2.Enabled = True
ShowWave:
            My.Application.DoEvents()
            DrawRect(PictureBox1.CreateGraphics)
        Catch ex As Exception
            StopRead = True
            MsgBox("Connected Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Gives control back to the parent form: re-enables its menu entry and its Timer2, and closes
    ''' the USG link.
    ''' </summary>
    Private Sub Usgform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MDIform.USGAsTGForGSP730ToolStripMenuItem.Enabled = True
        USG.Disconnect()
        MDIform.Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up the drawing size and colors before the first draw, then reopens GSP on its port and
    ''' reads its reference level, span and scale into the controls. It connects USG last, then sets
    ''' SendOK.
    ''' </summary>
    Private Sub Usgform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = MDIform
        Text = "USG(" & TitleName & ") as TG for GSP-730"

        SendOK = False

        DWidth = PictureBox1.Width
        DHeight = PictureBox1.Height
        BackColors = System.Drawing.Color.Black
        PenColor = System.Drawing.Color.White
        DrawRect(PictureBox1.CreateGraphics)
        ' Raises ComboBox2's handler, which sets WavePoint from the first point-count entry.
        ComboBox2.SelectedIndex = 0
        ShowOK = True

        GSP.Disconnect()
        GSP.PortName = GSPCOM
        GSP.OpenCOM()


        '-----------read Ref Level-----------

        GSP.SendQuery("meas:refl?", GSPPara.ReflStr)
        refNum.Value = Val(GSPPara.ReflStr)
        Reflevel = Val(GSPPara.ReflStr)

        '---------------Read Stop Frequency-----------

        GSP.SendQuery("meas:freq:stp?", GSPPara.StopStr)
        ' The reply is divided by 1000 to give the MHz value used by the "mhz" commands the form
        ' sends.
        stopNum.Value = Val(GSPPara.StopStr) / 1000

        '--------------read start frequency ------------

        GSP.SendQuery("meas:freq:st?", GSPPara.StarStr)
        startNum.Value = Val(GSPPara.StarStr) / 1000

        '-----------read scale-----------
        GSP.SendQuery("meas:refl:scale?", GSPPara.ScaleStr, 1, ReadCount:=1)
        ' Scale n is shown at list index n - 1, the reverse of the index + 1 that ComboBox1's
        ' handler sends.
        ComboBox1.SelectedIndex = Val(GSPPara.ScaleStr) - 1

        USG.PortName = USGCOM
        USG.Connect()
        ' These controls stay off until a sweep has completed: continuous sweep, normalization and
        ' the marker.
        Button5.Enabled = False
        offRB.Enabled = False
        onRB.Enabled = False
        NumericUpDown1.Enabled = False
        Button2.Enabled = False
        NumericUpDown2.Enabled = False

        SendOK = True
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub USGPowerNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles USGPowerNum.ValueChanged
        If ShowOK = False Then Exit Sub
        Try
            If SendOK Then
                ' The control value is negated, so a setting of 10 sends DSA for -10.
                USG.SendCMD(ADF4351.ADF4351_DSA(USGPowerNum.Value * -1))
            End If
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try

    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Runs a single sweep. It spreads WavePoint + 1 frequencies evenly from start to stop. For
    ''' example, 100 to 500 MHz with 400 points gives 1 MHz steps, ending exactly at 500. Offsets
    ''' are added only when normalization is on.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim vs As Integer
        My.Application.DoEvents()
        ComboBox2.Enabled = False
        For vs = 0 To WavePoint
            usgbuff(vs) = startNum.Value + (stopNum.Value - startNum.Value) / WavePoint * vs
        Next

        ' Moving the marker to the start frequency runs its handler, which resets MarkCount to 0.
        NumericUpDown2.Value = startNum.Value

        Button5.Enabled = False
        StopRead = False
        Spanze = True
        readOK = False
        ' SweepPoint freezes this sweep's point count for drawing, marker and normalization.
        ' ComboBox2 only changes WavePoint, which takes effect on the next sweep.
        SweepPoint = WavePoint
        NumericUpDown2.Enabled = True


        ' Timer1 runs only while the sweep is in progress, so its ticks can redraw the partial
        ' trace.
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
        If offRB.Checked = True Then
            ReadPeak(usgbuff)
        Else
            ReadNormalPeak(usgbuff)
        End If
        Timer1.Enabled = False
        ' Continuous sweep is allowed only after a first sweep, which also enables the marker and
        ' normalization controls.
        Button5.Enabled = True
        ComboBox2.Enabled = True

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    Private Sub Usgform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' If drawing fails, the timer is stopped so the error does not repeat on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            DrawRect(PictureBox1.CreateGraphics)
        Catch ex As Exception
            Timer1.Enabled = False
        End Try


    End Sub

    ''' <summary>
    ''' Stops both single and continuous sweeps at the next point, because each sweep loop checks
    ''' StopRead.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        StopRead = True
        Timer1.Enabled = False
        Button5.Enabled = True
        ComboBox2.Enabled = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim vs As Integer
        ComboBox2.Enabled = False
        My.Application.DoEvents()
        For vs = 0 To WavePoint
            usgbuff(vs) = startNum.Value + (stopNum.Value - startNum.Value) / WavePoint * vs
        Next
        NumericUpDown2.Value = startNum.Value
        Button5.Enabled = False
        StopRead = False
        Spanze = True
        SweepPoint = WavePoint
        Timer1.Enabled = True
        Timer1.Interval = 1000
        Timer1.Start()
        ' Repeats full sweeps until Button4, or an error in a sweep, sets StopRead, which is checked
        ' at every point.
        Do
            If offRB.Checked = True Then
                ReadPeak(usgbuff)
            Else
                ReadNormalPeak(usgbuff)
            End If
        Loop While StopRead = False
        ComboBox2.Enabled = True
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Sends the new level, then reads back the value the analyzer accepted and puts it in the
    ''' control and in Reflevel. Writing that value raises this handler again only when it differs
    ''' from the value already shown.
    ''' </summary>
    Private Sub refNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles refNum.ValueChanged
        Try
            If SendOK Then
                GSP.SendCMD("meas:refl " & CStr(refNum.Value))
                GSP.Delay(100)
                GSP.SendQuery("meas:refl?", GSPPara.ReflStr)
                refNum.Value = Val(GSPPara.ReflStr)
                Reflevel = Val(GSPPara.ReflStr)
            End If
            DrawRect(PictureBox1.CreateGraphics)
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try

    End Sub

    Private Sub startNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startNum.ValueChanged
        If ShowOK = False Then Exit Sub
        Try
            ' Keeps start no higher than stop. The clamped value is sent by the handler call that
            ' this assignment raises.
            If startNum.Value > stopNum.Value Then startNum.Value = stopNum.Value
            If SendOK Then
                GSP.SendCMD("meas:freq:st " & CStr(startNum.Value) & " mhz")
            End If
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub

    Private Sub stopNum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles stopNum.ValueChanged
        If ShowOK = False Then Exit Sub
        Try
            ' Keeps stop no lower than start, in the same way as startNum.
            If startNum.Value > stopNum.Value Then stopNum.Value = startNum.Value
            If SendOK Then
                GSP.SendCMD("meas:freq:stp " & CStr(stopNum.Value) & " mhz")
            End If
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the raw readings again without sweeping.
    ''' </summary>
    Private Sub offRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles offRB.CheckedChanged
        Dim vs As Integer
        If offRB.Checked = True Then
            NorDB = " dBm"
            For vs = 0 To WavePoint

                PeakBuff(vs) = Actualvalue(vs)
            Next
            DrawRect(PictureBox1.CreateGraphics)
        End If


    End Sub

    ''' <summary>
    ''' Applies the stored offsets to the raw readings again, so normalized levels return without a
    ''' new sweep.
    ''' </summary>
    Private Sub onRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles onRB.CheckedChanged
        Dim vs As Integer
        If onRB.Checked = True Then
            NorDB = " dB"
            For vs = 0 To WavePoint
                PeakBuff(vs) = Actualvalue(vs) + NormalBuff(vs)
            Next
            DrawRect(PictureBox1.CreateGraphics)
        End If

    End Sub

    ''' <summary>
    ''' Redraws the graph black on white into Pictemp so that MP holds the print version, then
    ''' prints, then restores the white-on-black screen drawing. Printing has to come before the
    ''' restore, because PrintPage reads the last bitmap drawn.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim result As DialogResult
        Dim g As Graphics

        Try
            PrintDialog1.Document = PrintDocument1
            PrintDialog1.AllowCurrentPage = True
            result = PrintDialog1.ShowDialog
            If result = DialogResult.OK And PrintDocument1.PrinterSettings.IsValid Then

                '設定 Pictemp 為複本
                Pictemp.Left = PictureBox1.Left
                Pictemp.Top = PictureBox1.Top
                Pictemp.Width = PictureBox1.Width
                Pictemp.Height = PictureBox1.Height

                DWidth = Pictemp.Width
                DHeight = Pictemp.Height
                BackColors = System.Drawing.Color.White
                g = Pictemp.CreateGraphics
                PenColor = System.Drawing.Color.Black
                DrawRect(g)
                Pictemp.Visible = True
                PictureBox1.SendToBack()
                PrintDocument1.Print()
                Pictemp.Visible = False

                DWidth = PictureBox1.Width
                DHeight = PictureBox1.Height
                BackColors = System.Drawing.Color.Black
                g = PictureBox1.CreateGraphics
                PenColor = System.Drawing.Color.White
                DrawRect(g)

            End If

        Catch ex As Exception
            ' Ends the print job on the controller if any printing step throws.
            PrintDocument1.PrintController.OnEndPrint(PrintDocument1, New System.Drawing.Printing.PrintEventArgs)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim DstRectangle As Rectangle
        Dim g As Graphics
        Dim newWidth As Single
        Dim newHeight As Single
        Dim curWidth As Single = Pictemp.Width
        Dim curHeight As Single = Pictemp.Height

        ' The bitmap is printed at 1.5 times its on-screen size. A 400×300 box prints as 600×450.
        newWidth = curWidth * 1.5
        newHeight = curHeight * 1.5

        DstRectangle = New Rectangle(0, 0, CType(newWidth, Integer), CType(newHeight, Integer))
        Pictemp.Image = MP.Mybmp
        g = e.Graphics
        g.DrawImage(Pictemp.Image, DstRectangle, 0, 0, curWidth, curHeight, System.Drawing.GraphicsUnit.Pixel)

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            If SendOK Then
                ' The analyzer's scale is the list index plus 1. The drawing uses the selected
                ' text as the dB-per-division value.
                GSP.SendCMD("meas:refl:scale " & CStr(ComboBox1.SelectedIndex + 1))
            End If
            DrawRect(PictureBox1.CreateGraphics)
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DrawRect(e.Graphics)
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click


    End Sub

    Private Sub Pictemp_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pictemp.Paint
        DrawRect(e.Graphics)

    End Sub

    ''' <summary>
    ''' Takes the last completed sweep as the reference: each offset is the target level minus that
    ''' point's reading, so the reference sweep itself is shown flat at the target. Checking onRB
    ''' also raises its handler, which recalculates PeakBuff.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim w As Integer
        For w = 0 To SweepPoint
            NormalBuff(w) = NumericUpDown1.Value - Actualvalue(w)
        Next
        If onRB.Checked = True Then
            NorDB = " dB"
            For w = 0 To SweepPoint
                PeakBuff(w) = Actualvalue(w) + NormalBuff(w)
            Next
            DrawRect(PictureBox1.CreateGraphics)
        End If
        offRB.Enabled = True
        onRB.Enabled = True
        onRB.Checked = True
        NumericUpDown1.Enabled = True
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        If NumericUpDown2.Value < startNum.Value Then NumericUpDown2.Value = startNum.Value
        If NumericUpDown2.Value > stopNum.Value Then NumericUpDown2.Value = stopNum.Value
        ' Maps the marker frequency to the nearest lower sweep index. With 100 to 500 MHz and 400
        ' points, 250 MHz gives index 150. With 50 points, Fix(18.75) gives 18. A zero-width range
        ' gives 0.
        If stopNum.Value > startNum.Value Then MarkCount = Fix((NumericUpDown2.Value - startNum.Value) / (stopNum.Value - startNum.Value) * SweepPoint) Else MarkCount = 0
        DrawRect(PictureBox1.CreateGraphics)
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        ' Subtracts the 40-pixel frame offset, so a click at X = 240 with 400 points selects index
        ' 200. Clicks outside the frame are clamped to the first or last point.
        MarkCount = Fix(((e.X - 40) / 400) * SweepPoint)
        If MarkCount < 0 Then MarkCount = 0
        If MarkCount > SweepPoint Then MarkCount = SweepPoint
        DrawRect(PictureBox1.CreateGraphics)
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' A reference taken at another point count does not line up with the new points, so
        ' normalization is turned off and locked until the next sweep. Choosing the swept count
        ' again re-enables Button2 if that sweep completed.
        If SweepPoint <> Val(ComboBox2.Text) Then
            If Button2.Enabled = True Then

                offRB.Enabled = False
                onRB.Enabled = False
                NumericUpDown1.Enabled = False
                offRB.Checked = True
                Button2.Enabled = False

                MsgBox("Please Sweep again!")
            End If
        Else
            If readOK = True Then Button2.Enabled = True
        End If

        WavePoint = Val(ComboBox2.Text)

    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        Dim SaveDialog As New SaveFileDialog
        Dim writer As StreamWriter
        Dim I As Integer
        Try

            SaveDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            SaveDialog.Filter = "CSV (*.csv)|*.csv"
            SaveDialog.RestoreDirectory = False
            If SaveDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                ' Overwrites any existing file of the chosen name.
                writer = New System.IO.StreamWriter(SaveDialog.FileName, False)
                For I = 0 To SweepPoint
                    ' Frequency is written in Hz. The level comes from PeakBuff, so normalized
                    ' values are saved when normalization is on. The row count is the last
                    ' sweep's SweepPoint + 1.
                    writer.WriteLine(usgbuff(I) * 1000000 & "," & PeakBuff(I))
                Next
                writer.Close() '關閉
            End If

        Catch ex As Exception
            ' Shows the full exception text, so a failed save is reported but the program does not
            ' stop.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
