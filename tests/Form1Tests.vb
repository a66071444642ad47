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

Public Class PortTests
    ' Clicks Open only where stubs/device stands in for the port, so that no test opens a real device.
    Friend Shared Sub OpenThroughStandIn(form As Form1)
        Assert.Equal(form.SerialPort1.PortName, Environment.GetEnvironmentVariable("STUB_PORT_NAME"))
        form.open_button.PerformClick()
    End Sub

    <Fact>
    Public Sub OpenOpensThePortOnceAndOpenAgainChangesNothing()
        Using form As New Form1()
            form.Show()
            OpenThroughStandIn(form)
            Assert.True(form.SerialPort1.IsOpen)
            Assert.Equal("OPEN", form.Label1.Text)
            form.open_button.PerformClick()
            Assert.True(form.SerialPort1.IsOpen)
            Assert.Equal("OPEN", form.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CloseClosesThePortOnceAndCloseAgainChangesNothing()
        Using form As New Form1()
            form.Show()
            OpenThroughStandIn(form)
            form.close_button.PerformClick()
            Assert.False(form.SerialPort1.IsOpen)
            Assert.Equal("CLOSED", form.Label1.Text)
            form.close_button.PerformClick()
            Assert.False(form.SerialPort1.IsOpen)
            Assert.Equal("CLOSED", form.Label1.Text)
        End Using
    End Sub
End Class
