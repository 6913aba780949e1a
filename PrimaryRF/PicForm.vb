''' <summary>
''' Shows what Capture stored in GSPPara: the trace in DataStr, one level per "," from start to
''' stop, drawn against the grid as Usgform draws its plot, with the RBW and sweep time as text.
''' </summary>
Public Class PicForm
    Dim MYpen As New Pen(Color.White, 1)
    Dim mFont As New Font("Arial", 8)
    Dim mBrush As New SolidBrush(Color.White)
    Dim MP As MyCanvas

    Public Sub DrawTrace(ByVal Pic As Graphics)
        Dim Levels() As String = Split(GSPPara.DataStr, ",")
        Dim Reflevel As Single = Val(GSPPara.ReflStr)
        Dim Points As Integer = UBound(Levels) - 1
        Dim v As Integer
        Dim y1, y2 As Single

        MP = New MyCanvas(PictureBox1.Width, PictureBox1.Height, Color.Black)
        MP.MyGraphic.DrawString("Ref:" & GSPPara.ReflStr, mFont, mBrush, 40, 15)
        ' RBW codes 1, 2 and 3 stand for 100 kHz, 300 kHz and 1 MHz.
        MP.MyGraphic.DrawString("RBW: " & Choose(Val(GSPPara.RbwStr), "100 kHz", "300 kHz", "1 MHz") & "  SWT: " & GSPPara.SwtStr, mFont, mBrush, 250, 15)
        For v = 20 To 260 Step 30
            MP.MyGraphic.DrawString(CStr(Reflevel - (v - 20) / 3), mFont, mBrush, 10, v)
        Next
        MP.MyGraphic.DrawString("Start: " & CStr(Val(GSPPara.StarStr) / 1000) & " MHz  ", mFont, mBrush, 50, 275)
        MP.MyGraphic.DrawString("Stop: " & CStr(Val(GSPPara.StopStr) / 1000) & " MHz  ", mFont, mBrush, 360, 275)
        ' Same frame as Usgform: origin at the lower-left corner of the 400 x 240 grid, Y upwards,
        ' 80 dB over the height with the reference level on the top line.
        MP.MyGraphic.TranslateTransform(40, 270)
        MP.MyGraphic.ScaleTransform(1, -1)
        MP.MyGraphic.DrawRectangle(MYpen, 0, 0, 400, 240)
        MYpen.DashStyle = Drawing2D.DashStyle.Dash
        For v = 0 To 400 Step 40
            MP.MyGraphic.DrawLine(MYpen, v, 0, v, 240)
        Next
        For v = 0 To 240 Step 30
            MP.MyGraphic.DrawLine(MYpen, 0, v, 400, v)
        Next
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        Dim TracePen As New Pen(Color.GreenYellow, 1)
        For v = 0 To Points - 1
            y1 = Math.Min(Math.Max(240 * (80 - Reflevel + Val(Levels(v))) / 80, 0), 240)
            y2 = Math.Min(Math.Max(240 * (80 - Reflevel + Val(Levels(v + 1))) / 80, 0), 240)
            MP.MyGraphic.DrawLine(TracePen, CSng(v * 400 / Points), y1, CSng((v + 1) * 400 / Points), y2)
        Next
        Pic.DrawImage(MP.Mybmp, 0, 0)
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        DrawTrace(e.Graphics)
    End Sub
End Class
