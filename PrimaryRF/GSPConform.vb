''' <summary>
''' Lists the serial ports on this machine and tries to connect GSP on the chosen one. On success it
''' calls MDIform.GSPConnectOK and closes; otherwise it shows an error and leaves the dialog open.
''' </summary>
Public Class GSPConform

    Private Sub GSPConform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Owner = MDIform
        Dim configuredPorts() As String = System.IO.Ports.SerialPort.GetPortNames()

        ComboBox1.Items.Clear()
        For Each port As String In configuredPorts
            ComboBox1.Items.Add(port)
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ComboBox1.Text is used, so a typed name that is not in the list is also tried.
        GSP.PortName = ComboBox1.Text
        If GSP.Connect Then
            MDIform.GSPConnectOK()
            Me.Close()
        Else
            MsgBox("Error!Check your Connection")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
