''' <summary>
''' Helpers that drive the program's forms from a test, on the test's own thread.
''' </summary>
Module UI
    ''' <summary>
    ''' Pumps messages until Done gives True or Seconds have passed, and returns Done.
    ''' </summary>
    Function WaitFor(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 10) As Boolean
        Dim Deadline As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return Done()
    End Function

    ''' <summary>
    ''' Each time a visible form whose type is named TypeName is open, runs Answer on it, Times
    ''' times in all; this answers the modal dialogs or message boxes that the code under test opens.
    ''' Where Ready is given, it waits until Ready gives True for that form too.
    ''' </summary>
    Function WhenShown(ByVal TypeName As String, ByVal Answer As Action(Of Form), Optional ByVal Times As Integer = 1, Optional ByVal Ready As Func(Of Form, Boolean) = Nothing) As Timer
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.GetType().Name = TypeName AndAlso F.Visible AndAlso (Ready Is Nothing OrElse Ready(F)) Then
                                       Times -= 1
                                       If Times = 0 Then T.Stop()
                                       Answer(F)
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary>
    ''' Closes the next Times message boxes and adds their texts to Seen.
    ''' </summary>
    Function AnswerMessageBoxes(ByVal Seen As List(Of String), ByVal Times As Integer) As Timer
        Return WhenShown("MessageBoxForm", Sub(F)
                                               Seen.Add(CStr(Field(F, "msgbox_text")))
                                               F.Close()
                                           End Sub, Times)
    End Function

    ''' <summary>
    ''' The value of a field that Obj's class or one of its bases keeps to itself.
    ''' </summary>
    Function Field(ByVal Obj As Object, ByVal Name As String) As Object
        Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim T As Type = Obj.GetType()
        Do While T.GetField(Name, Flags) Is Nothing
            T = T.BaseType
        Loop
        Return T.GetField(Name, Flags).GetValue(Obj)
    End Function

    ''' <summary>
    ''' The highest row of column X in a plot that holds a trace pixel, or the plot's height.
    ''' </summary>
    Function TopTracePixel(ByVal Plot As Bitmap, ByVal X As Integer) As Integer
        For Y As Integer = 0 To Plot.Height - 1
            If Plot.GetPixel(X, Y).ToArgb() = Color.GreenYellow.ToArgb() Then Return Y
        Next
        Return Plot.Height
    End Function

    ''' <summary>
    ''' The program's main window, its default instance, shown.
    ''' </summary>
    Function Main() As MDIform
        Dim F As MDIform = Primary_RF.My.MyProject.Forms.MDIform
        If Not F.Visible Then F.Show()
        Return F
    End Function

    ''' <summary>
    ''' Connects the GRF-1300 and the GSP-730 with the main window's buttons, in Auto mode.
    ''' </summary>
    Function Connected() As MDIform
        Dim F As MDIform = Main()
        F.AutoToolStripMenuItem.PerformClick()
        F.grfButton.PerformClick()
        F.gspButton.PerformClick()
        Return F
    End Function

    ''' <summary>
    ''' One reply of the instrument behind Port (RF or GSP), read as the program reads it.
    ''' </summary>
    Function Ask(ByVal Port As RFCOM, ByVal Query As String, Optional ByVal OneByte As Boolean = False) As String
        Dim Reply As String = ""
        Port.SendQuery(Query, Reply, ReadCount:=If(OneByte, 1, 0))
        Return Reply
    End Function
End Module
