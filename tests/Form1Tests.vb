Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Checks the form's starting state after Show, so that any setup done when the form loads has
''' already run before the asserts read the buttons, the label, the indicators, Timer1 and the port.
''' </summary>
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

''' <summary>
''' Open and Close must each be repeatable without changing the state a second time, and an event
''' that arrives after Close must leave the form closed.
''' </summary>
Public Class PortTests
    ' Clicks Open only where stubs/device stands in for the port, so that no test opens a real device.
    Friend Shared Sub OpenThroughStandIn(form As Form1)
        ' If STUB_PORT_NAME is unset or names another port, this assert fails before the click, so
        ' the test never opens a real device.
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
            ' A second Open on an already open port must neither throw nor change the label.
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
            ' Reopening and closing again sets up the case where the port is shut while a
            ' DataReceived event is still on its way.
            form.open_button.PerformClick()
            form.close_button.PerformClick()
            ReceiveTests.RaiseDataReceived(form.SerialPort1) ' an event that was under way when Close was clicked
            Assert.Equal("CLOSED", form.Label1.Text)
        End Using
    End Sub
End Class

Public Class ReceiveTests
    <Fact>
    Public Sub Byte1SwitchesLed1OnceAndAgainSwitchesItBack()
        Using form As New Form1()
            form.Show()
            PortTests.OpenThroughStandIn(form)
            Receive(form, 1)
            Assert.Equal("an", form.led1.Text)
            Assert.Equal("aus", form.led2.Text)
            Receive(form, 1)
            Assert.Equal("aus", form.led1.Text)
            ' Both bytes arrive in one write and each toggles its own indicator: led1 goes from
            ' aus to an, and led2 goes from aus to an.
            Receive(form, 1, 2)
            Assert.Equal("an", form.led1.Text)
            Assert.Equal("an", form.led2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Byte2SwitchesLed2AloneAndOtherBytesSwitchNothing()
        Using form As New Form1()
            form.Show()
            PortTests.OpenThroughStandIn(form)
            Receive(form, 2)
            Assert.Equal("aus", form.led1.Text)
            Assert.Equal("an", form.led2.Text)
            ' Byte 3 matches neither indicator, so both keep the values they had after byte 2.
            Receive(form, 3)
            Assert.Equal("aus", form.led1.Text)
            Assert.Equal("an", form.led2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NothingToReadStopsTimer1AndTheNextByteStartsItAgain()
        Using form As New Form1()
            form.Show()
            PortTests.OpenThroughStandIn(form)
            ' Nothing has been written, so the handler finds no byte to read; that must disable
            ' Timer1 and leave both indicators off.
            RaiseDataReceived(form.SerialPort1)
            Assert.False(form.Timer1.Enabled)
            Assert.Equal("aus", form.led1.Text)
            Assert.Equal("aus", form.led2.Text)
            ' Writing a byte and raising the event again must enable Timer1 again.
            Receive(form, 2)
            Assert.True(form.Timer1.Enabled)
            Assert.Equal("an", form.led2.Text)
        End Using
    End Sub

    ' The device sends bytes at once through the stand-in (stubs/device), and the port reports them; then Timer1 ticks.
    Private Shared Sub Receive(form As Form1, ParamArray values As Byte())
        Using device As New FileStream(Environment.GetEnvironmentVariable("STUB_DEVICE"), FileMode.Open, FileAccess.Write)
            device.Write(values, 0, values.Length)
        End Using
        RaiseDataReceived(form.SerialPort1)
        ' Pumps messages for up to two seconds until EmpfangenText is back to 0, so a test fails
        ' on the assert below instead of hanging when handling never finishes.
        Dim deadline = DateTime.Now.AddSeconds(2)
        Do While form.EmpfangenText <> 0 AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.Equal(0, form.EmpfangenText)
    End Sub

    ' Mono's SerialPort raises no DataReceived on Linux, only its Windows back end does: this test's one
    ' stand-in for what Mono lacks calls the port's internal OnDataReceived, which raises the event, on a
    ' thread of its own as the port does, while this thread pumps the form's messages. No exception may leave
    ' the handler.
    Friend Shared Sub RaiseDataReceived(port As SerialPort)
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        ' SerialDataReceivedEventArgs has no public constructor, so it is built through reflection
        ' with SerialData.Chars as its event type.
        Dim args = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), flags, Nothing, New Object() {SerialData.Chars}, Nothing)
        ' Passing the exact parameter type picks the OnDataReceived overload that takes these
        ' event args.
        Dim raise = GetType(SerialPort).GetMethod("OnDataReceived", flags, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim escaped As Exception = Nothing
        Dim portThread As New Threading.Thread(Sub()
                                                   Try
                                                       raise.Invoke(port, New Object() {args})
                                                   Catch e As TargetInvocationException
                                                       ' Reflection wraps anything the handler throws in
                                                       ' TargetInvocationException; the inner exception is
                                                       ' kept so the test thread can report it.
                                                       escaped = e.InnerException
                                                   End Try
                                               End Sub)
        portThread.Start()
        ' The test thread keeps pumping the form's messages while the worker runs, so any work the
        ' handler hands to the form's thread can finish instead of waiting forever.
        Do While portThread.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' One last pump handles messages posted just before the worker thread ended.
        Application.DoEvents()
        Assert.Null(escaped)
    End Sub
End Class
