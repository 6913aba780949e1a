Imports Primary_RF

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
    ''' </summary>
    Sub WhenShown(ByVal TypeName As String, ByVal Answer As Action(Of Form), Optional ByVal Times As Integer = 1)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.GetType().Name = TypeName AndAlso F.Visible Then
                                       Times -= 1
                                       If Times = 0 Then T.Stop()
                                       Answer(F)
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
    End Sub

    ''' <summary>
    ''' Closes the next Times message boxes and adds their texts to Seen.
    ''' </summary>
    Sub AnswerMessageBoxes(ByVal Seen As List(Of String), ByVal Times As Integer)
        WhenShown("MessageBoxForm", Sub(F)
                                        Seen.Add(CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                        F.Close()
                                    End Sub, Times)
    End Sub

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
        If Not F.GRFisOK Then F.grfButton.PerformClick()
        If Not F.GSPisOK Then F.gspButton.PerformClick()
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
