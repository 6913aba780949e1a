''' <summary>
''' Runs the program's own startup on the test thread, then checks the main window once it is
''' visible. A timer polls the shared message loop every 100 ms and checks the title, both hidden
''' panels and both disabled disconnect items. It then closes the window so that Run can return.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensMainWindowWithPanelsHiddenAndDisconnectDisabled()
        Dim Seen As MDIform = Nothing
        ' A main window left by another test goes, so that the start makes its own.
        Primary_RF.My.MyProject.Forms.MDIform = Nothing
        Dim Check As New Timer With {.Interval = 100}
        AddHandler Check.Tick, Sub()
                                   Seen = CType(Application.OpenForms("MDIform"), MDIform)
                                   If Seen Is Nothing OrElse Not Seen.Visible Then Exit Sub
                                   Check.Stop()
                                   Assert.Equal("Primary RF (1.5.4.0)", Seen.Text)
                                   Assert.False(Seen.GroupBox3.Visible)
                                   Assert.False(Seen.GroupBox4.Visible)
                                   Assert.False(Seen.GRF1300ToolStripMenuItem.Enabled)
                                   Assert.False(Seen.GSP730ToolStripMenuItem.Enabled)
                                   Seen.Close()
                               End Sub
        Check.Start()
        ' Run blocks until the main window closes, so the Tick handler above does all the
        ' checking.
        Primary_RF.My.MyProject.Application.Run(New String() {})
        Assert.NotNull(Seen)
    End Sub
End Class
