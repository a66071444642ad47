Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    <Fact>
    Public Sub StartShowsPortNameClosedAndBothIndicatorsOff()
        Using form As New Form1()
            form.Show()
            Assert.Equal("Open " & form.SerialPort1.PortName, form.open_button.Text)
            Assert.Equal("Close " & form.SerialPort1.PortName, form.close_button.Text)
            Assert.Equal("CLOSED", form.Label1.Text)
            Assert.Equal("aus", form.led1.Text)
            Assert.Equal("aus", form.led2.Text)
            Assert.True(form.Timer1.Enabled)
            Assert.False(form.SerialPort1.IsOpen)
        End Using
    End Sub
End Class
