Public Class Form1
    Public Empfangen As Integer
    Public EmpfangenText As Byte
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Try
            Me.BeginInvoke(New MethodInvoker(AddressOf Timer1.Start))
            ' ReadByte waits up to ReadTimeout, 1000 ms, then throws TimeoutException. This
            ' handler runs on a port thread, not the UI thread, so it hands each byte to the UI
            ' thread, where a byte that the tick has not taken yet is shown first.
            Do
                Dim wert As Byte = SerialPort1.ReadByte()
                Me.BeginInvoke(New MethodInvoker(Sub()
                                                     If EmpfangenText <> 0 Then Timer1_Tick(Timer1, EventArgs.Empty)
                                                     EmpfangenText = wert
                                                 End Sub))
            Loop While SerialPort1.BytesToRead > 0
        Catch ex As TimeoutException
            Me.BeginInvoke(New MethodInvoker(AddressOf ErrorProvider1.Clear))
            Me.BeginInvoke(New MethodInvoker(AddressOf Timer1.Stop))
        Catch ex As InvalidOperationException
            ' The port or the window was closed while the event was under way.
        End Try

    End Sub

    'this is for opening the serial port
    Private Sub open_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles open_button.Click

        If SerialPort1.IsOpen = False Then
            Try
                SerialPort1.Open()
                Label1.Text = "OPEN"
                ErrorProvider1.Clear()
            Catch ex As IO.IOException
                ErrorProvider1.SetError(open_button, ex.Message)
            Catch ex As UnauthorizedAccessException
                ErrorProvider1.SetError(open_button, ex.Message)
            End Try
        Else
        End If

    End Sub
    'this is for closing the serial port
    Private Sub close_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles close_button.Click

        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()

            Label1.Text = "CLOSED"
        Else
        End If

    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        open_button.Text = ("Open " & SerialPort1.PortName)
        close_button.Text = ("Close " & SerialPort1.PortName)
        Timer1.Start()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Byte 1 flips led1 between "an" and "aus"; any other label text stays unchanged.
        If EmpfangenText = 1 And led1.Text = "aus" Then
            led1.Text = "an"
        ElseIf EmpfangenText = 1 And led1.Text = "an" Then
            led1.Text = "aus"
        Else
        End If

        If EmpfangenText = 2 And led2.Text = "aus" Then
            led2.Text = "an"
        ElseIf EmpfangenText = 2 And led2.Text = "an" Then
            led2.Text = "aus"
        Else
        End If

        ' Reset after each tick so a received byte toggles its indicator only once.
        EmpfangenText = 0
    End Sub
End Class
