<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 as the program runs it: shown, clicked, and pumped while the socket callbacks
' Invoke onto its thread.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new Form1Tests for each Fact, so every test gets a fresh, shown form; the
    ''' assembly attribute keeps tests from running at once, since they share Application.OpenForms
    ''' and the device path.
    ''' </summary>
    Private ReadOnly form As New Form1()
    ' The Ethernet server.
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        form.Show()
        listener.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The button captions serve as the connection state: a button reading Disconnect is
        ' clicked so the serial port and socket are closed before the form goes, leaving them free
        ' for the next test.
        If Find(Of Button)("Serial_Connect").Text = "Disconnect Serial Port" Then Find(Of Button)("Serial_Connect").PerformClick()
        If Find(Of Button)("btnConnect").Text = "Disconnect Ethernet" Then Find(Of Button)("btnConnect").PerformClick()
        form.Close()
        form.Dispose()
        listener.Stop()
    End Sub

    ''' <summary>
    ''' Searches child controls at any depth and takes the first match; an absent name throws
    ''' IndexOutOfRangeException on the empty result.
    ''' </summary>
    Private Function Find(Of T As Control)(ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Polls every 10 ms for up to 10 seconds; Application.DoEvents runs the form's message loop,
    ''' so work the socket callbacks Invoke onto this same thread still happens while the test
    ''' waits.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim timeout As Date = Date.Now.AddSeconds(10)
        Do Until condition()
            If Date.Now > timeout Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Connects the form to the TcpListener on 127.0.0.1 and returns the server's end.
    Private Function ConnectEthernet() As Socket
        ' Only the port is set; the address stays at its default 127.0.0.1.
        Find(Of TextBox)("txtPort").Text = CType(listener.LocalEndpoint, IPEndPoint).Port.ToString()
        Find(Of Button)("btnConnect").PerformClick()
        ' Waiting for Connected first means AcceptSocket finds the form's connection already
        ' pending instead of blocking the UI thread.
        WaitFor(Function() Find(Of Label)("Label11").Text = "Connected")
        Return listener.AcceptSocket()
    End Function

    Private Shared Function ReceiveText(ByVal server As Socket, ByVal length As Integer) As String
        ' Waiting until length bytes are buffered lets one Receive return them all; any bytes past
        ' length stay queued, which later Available checks rely on.
        WaitFor(Function() server.Available >= length)
        Dim received(length - 1) As Byte
        server.Receive(received)
        Return Encoding.ASCII.GetString(received)
    End Function

    ' Gives late callbacks time to reach the form.
    Private Shared Sub Pump()
        ' The condition turns true only after 300 ms, so the message loop keeps running for that
        ' whole span.
        Dim until As Date = Date.Now.AddMilliseconds(300)
        WaitFor(Function() Date.Now > until)
    End Sub

    Private Sub AssertEthernetDisconnected()
        Assert.Equal("Not Connected", Find(Of Label)("Label11").Text)
        Assert.Equal("Connect Ethernet", Find(Of Button)("btnConnect").Text)
        Assert.False(Find(Of Button)("btnSend").Enabled)
        Assert.False(Find(Of TextBox)("txtAddress").ReadOnly)
        Assert.False(Find(Of TextBox)("txtPort").ReadOnly)
    End Sub

    ' The program's own serial port.
    Private ReadOnly Property FormSerialPort As SerialPort
        Get
            Return form.GetType().GetProperty("SerialPort", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form)
        End Get
    End Property

    ' Opens the stand-in device's pty (see stubs/with-device) with the settings on the form.
    Private Sub ConnectSerialPort()
        ' The form opens whatever name the combo box text holds, even one not in its list.
        Find(Of ComboBox)("Port").Text = "/dev/ttyS80"
        Find(Of Button)("Serial_Connect").PerformClick()
        ' Checked right after the click, so the port is opened inside the click handler itself.
        Assert.True(FormSerialPort.IsOpen)
    End Sub

    ' The device end of the pty.
    Private Shared Function OpenDevice() As FileStream
        ' ReadWrite lets the test both read what the form sends and write bytes for it to receive.
        Return New FileStream("/tmp/device", FileMode.Open, FileAccess.ReadWrite)
    End Function

    Private Shared Function ReadDevice(ByVal device As FileStream, ByVal length As Integer) As String
        Dim received(length - 1) As Byte
        Dim count As Integer = 0
        Do While count < length
            ' The blocking Read runs on a pool thread so this thread keeps pumping; Read may
            ' return fewer bytes than asked, so the loop adds each count and reads the rest at
            ' that offset, e.g. length 4 with a first read of 2 leaves a read of 2 at offset 2.
            Dim reading = Threading.Tasks.Task.Run(Function() device.Read(received, count, length - count))
            WaitFor(Function() reading.IsCompleted)
            count += reading.Result
        Loop
        Return Encoding.ASCII.GetString(received)
    End Function

    ' Clicks the button and closes the message box that the program shows then. The closing is
    ' done from another thread, since a box shown on this thread blocks it until it is closed.
    Private Sub ClickAndCloseMessageBox(ByVal button As Button)
        Dim closer = Threading.Tasks.Task.Run(
            Sub()
                Dim timeout As Date = Date.Now.AddSeconds(10)
                ' The form under test is the only open form, so a second one is the box; after 10
                ' seconds without one, the task faults.
                Do While Application.OpenForms.Count = 1
                    If Date.Now > timeout Then Throw New TimeoutException()
                    Threading.Thread.Sleep(10)
                Loop
                Dim box As Form = Application.OpenForms.Cast(Of Form)().First(Function(f) f IsNot form)
                ' The box belongs to the UI thread, so it is closed through Invoke rather than
                ' from this task.
                box.Invoke(New MethodInvoker(AddressOf box.Close))
            End Sub)
        ' PerformClick returns only once the box is closed, since the box runs its own modal loop
        ' on this thread.
        button.PerformClick()
        WaitFor(Function() closer.IsCompleted AndAlso Application.OpenForms.Count = 1)
        ' Wait surfaces a failure in the closer, such as its timeout, wrapped in an
        ' AggregateException.
        closer.Wait()
    End Sub

    <Fact>
    Public Sub StartShowsTheDefaults()
        Assert.Equal("Ethernet To Serial", form.Text)
        ' Both lists are sorted first, so only which names appear matters, not the order the form
        ' added them.
        Assert.Equal(SerialPort.GetPortNames().OrderBy(Function(p) p), Find(Of ComboBox)("Port").Items.Cast(Of String)().OrderBy(Function(p) p))
        Assert.Equal("9600", Find(Of ComboBox)("Baud").Text)
        Assert.Equal("8", Find(Of ComboBox)("Bits").Text)
        ' Each group of boxes has one checked by default: Even, Bit1 and Flow_None.
        For Each box As String In {"Even", "Bit1", "Flow_None"}
            Assert.True(Find(Of CheckBox)(box).Checked, box)
        Next
        For Each box As String In {"Odd", "None", "Bit2", "Flow_Hardware"}
            Assert.False(Find(Of CheckBox)(box).Checked, box)
        Next
        Assert.Equal("127.0.0.1", Find(Of TextBox)("txtAddress").Text)
        Assert.Equal("19203", Find(Of TextBox)("txtPort").Text)
    End Sub

    <Fact>
    Public Sub EthernetConnectsAndDisconnects()
        Using server As Socket = ConnectEthernet()
            Assert.Equal("Disconnect Ethernet", Find(Of Button)("btnConnect").Text)
            Assert.True(Find(Of Button)("btnSend").Enabled)
            Assert.True(Find(Of TextBox)("txtAddress").ReadOnly)
            Assert.True(Find(Of TextBox)("txtPort").ReadOnly)

            Find(Of Button)("btnConnect").PerformClick()
            ' A readable socket with nothing available means the form closed its end; Pump then
            ' lets its callbacks update the controls.
            WaitFor(Function() server.Poll(0, SelectMode.SelectRead) AndAlso server.Available = 0)
            Pump()
            AssertEthernetDisconnected()
            ' A close started here shows Client Disconnected, while a close by the server shows
            ' Server Disconnected.
            Assert.Equal("Client Disconnected", Find(Of TextBox)("TextBox1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub FailedConnectionsShowTheirErrorAndStayDisconnected()
        ' abc is not a port number; the second attempt uses a real port with the listener stopped,
        ' so nothing accepts it.
        Find(Of TextBox)("txtPort").Text = "abc"
        ClickAndCloseMessageBox(Find(Of Button)("btnConnect"))
        AssertEthernetDisconnected()
        Find(Of TextBox)("txtPort").Text = CType(listener.LocalEndpoint, IPEndPoint).Port.ToString()
        listener.Stop()
        ClickAndCloseMessageBox(Find(Of Button)("btnConnect"))
        AssertEthernetDisconnected()
    End Sub

    <Fact>
    Public Sub TypedTextGoesToTheServerWithOneCrLf()
        Using server As Socket = ConnectEthernet()
            Dim txtSend As TextBox = Find(Of TextBox)("txtSend")
            txtSend.Text = "hello"
            Find(Of Button)("btnSend").PerformClick()
            ' Text without a line end gets CrLf added, 5 characters plus 2 bytes, and the box is
            ' cleared.
            Assert.Equal("hello" & vbCrLf, ReceiveText(server, 7))
            Assert.Equal("", txtSend.Text)
            txtSend.Text = "again" & vbCrLf
            Find(Of Button)("btnSend").PerformClick()
            ' Text already ending in CrLf goes as is, 7 bytes rather than 9; the Pump and the
            ' Available check show no extra CrLf follows.
            Assert.Equal("again" & vbCrLf, ReceiveText(server, 7))
            Pump()
            Assert.Equal(0, server.Available)
            ' A send after the server reset the connection, before the receive callback has seen
            ' that, shows its error and keeps the text. Holding the socket's lock holds the callback.
            Dim clientSocket As Socket = form.GetType().GetField("ClientSocket", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form)
            SyncLock clientSocket
                ' A zero linger makes Close reset the connection instead of ending it in order, so
                ' the form's next send fails; the sleep lets the reset arrive.
                server.LingerState = New LingerOption(True, 0)
                server.Close()
                Threading.Thread.Sleep(100)
                txtSend.Text = "kept"
                ClickAndCloseMessageBox(Find(Of Button)("btnSend"))
            End SyncLock
            ' Once the lock is released, the receive callback sees the reset and the label turns
            ' to Not Connected.
            Assert.Equal("kept", txtSend.Text)
            WaitFor(Function() Find(Of Label)("Label11").Text = "Not Connected")
        End Using
    End Sub

    <Fact>
    Public Sub ServerTextIsShownAndServerCloseDisconnects()
        Dim server As Socket = ConnectEthernet()
        Dim TextBox1 As TextBox = Find(Of TextBox)("TextBox1")
        server.Send(Encoding.ASCII.GetBytes("OK"))
        ' Server text reaches TextBox1 unchanged, while the device gets it with CrLf added.
        WaitFor(Function() TextBox1.Text = "OK")
        server.Close()
        WaitFor(Function() TextBox1.Text = "Server Disconnected")
        AssertEthernetDisconnected()
    End Sub

    <Fact>
    Public Sub SerialPortOpensWithTheChosenSettingsAndDisablesThem()
        ' Every setting control, all of which must be disabled while the port is open and enabled
        ' once it closes.
        Dim settings() As String = {"Port", "Baud", "Bits", "Odd", "Even", "None", "Bit1", "Bit2", "Flow_Hardware", "Flow_None"}
        Find(Of ComboBox)("Baud").Text = "19200"
        ' Each following assert checks that checking one box clears the other boxes of its group,
        ' here None clearing Even, then Odd clearing None.
        Find(Of CheckBox)("None").Checked = True
        Assert.False(Find(Of CheckBox)("Even").Checked)
        Find(Of CheckBox)("Odd").Checked = True
        Assert.False(Find(Of CheckBox)("None").Checked)
        Find(Of CheckBox)("Bit2").Checked = True
        Assert.False(Find(Of CheckBox)("Bit1").Checked)
        Find(Of CheckBox)("Flow_Hardware").Checked = True
        Assert.False(Find(Of CheckBox)("Flow_None").Checked)

        ConnectSerialPort()
        Assert.Equal(19200, FormSerialPort.BaudRate)
        Assert.Equal(8, FormSerialPort.DataBits)
        Assert.Equal(Parity.Odd, FormSerialPort.Parity)
        Assert.Equal(StopBits.Two, FormSerialPort.StopBits)
        ' Hardware flow control maps to the RequestToSend handshake.
        Assert.Equal(Handshake.RequestToSend, FormSerialPort.Handshake)
        Assert.Equal("Connected", Find(Of Label)("Label12").Text)
        Assert.All(settings, Sub(name) Assert.False(Find(Of Control)(name).Enabled, name))

        Find(Of Button)("Serial_Connect").PerformClick()
        Assert.False(FormSerialPort.IsOpen)
        Assert.Equal("Not Connected", Find(Of Label)("Label12").Text)
        Assert.All(settings, Sub(name) Assert.True(Find(Of Control)(name).Enabled, name))
    End Sub

    <Fact>
    Public Sub NoPortChosenShowsTheErrorAndStaysClosed()
        Dim Serial_Connect As Button = Find(Of Button)("Serial_Connect")
        ' An empty port name makes the click show an error box and leaves the caption and the Port
        ' box as before.
        Find(Of ComboBox)("Port").Text = ""
        ClickAndCloseMessageBox(Serial_Connect)
        Assert.False(FormSerialPort.IsOpen)
        Assert.Equal("Connect Serial Port", Serial_Connect.Text)
        Assert.True(Find(Of ComboBox)("Port").Enabled)
    End Sub

    <Fact>
    Public Sub ServerTextReachesTheDeviceWithCrLf()
        Using device As FileStream = OpenDevice(), server As Socket = ConnectEthernet()
            ConnectSerialPort()
            server.Send(Encoding.ASCII.GetBytes("OK"))
            ' The 2 bytes OK arrive at the device as 4, with CrLf appended.
            Assert.Equal("OK" & vbCrLf, ReadDevice(device, 4))
        End Using
    End Sub

    <Fact>
    Public Sub DeviceLinesGoToTheServerWhenComplete()
        ' These tests do not start through Main, so the thread that raises DataReceived is started
        ' here.
        SerialEventLauncher.StartRaising()
        Using device As FileStream = OpenDevice(), server As Socket = ConnectEthernet()
            ConnectSerialPort()
            device.Write(Encoding.ASCII.GetBytes("AB"), 0, 2)
            device.Flush()
            ' A partial line shows in txtSend but is not sent, so the server has nothing yet.
            WaitFor(Function() Find(Of TextBox)("txtSend").Text = "AB")
            Assert.Equal(0, server.Available)
            device.Write(Encoding.ASCII.GetBytes("C" & vbCrLf), 0, 3)
            device.Flush()
            ' The CrLf completes the line, and ABC with CrLf reaches the server as 5 bytes; the
            ' later check shows it is sent only once.
            Assert.Equal("ABC" & vbCrLf, ReceiveText(server, 5))
            Pump()
            Assert.Equal(0, server.Available)
        End Using
    End Sub

End Class
