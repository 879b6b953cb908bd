Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Public Class Form1

#Region "Class Level Declarations"

    '  Delegates are used for all threading (ie. trampolining)
    Private Delegate Sub SimpleCallback()
    Private Delegate Sub DisplayTextCallback(ByVal Text As String)
    Private Delegate Sub DisconnectedCallback()
    Public Delegate Sub myDelegate()

    ' General declarations
    Private ClientSocket As Socket
    ''' <summary>
    ''' Only one receive is ever pending, and the next one is posted after the bytes are copied into
    ''' a string, so this single 8192-byte buffer is reused.
    ''' </summary>
    Private recvBuffer(8191) As Byte

    ' Serial Port 
    Private WithEvents SerialPort As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' These change only when a box becomes checked. Unchecking a box keeps the last value.
    ''' </summary>
    Dim parityValue As Parity
    Dim stopBitsValue As StopBits
    Dim handshakeValue As Handshake


#End Region

#Region "Form Loading, Closing, etc..."

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '   Initialize UI
        'get serial ports
        Dim k As Integer = 0
        ' The port list is read once at load, so ports added later are not shown.
        For k = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            Port.Items.Add(My.Computer.Ports.SerialPortNames(k))
        Next
        If SerialPort.IsOpen = True Then
            SerialPort.Close()
        End If
        Baud.Text = "9600"
        Bits.Text = "8"
        ' Setting CheckState raises CheckedChanged, which fills parityValue, stopBitsValue and
        ' handshakeValue. The defaults are 9600 baud, 8 data bits, Even parity, 1 stop bit and no
        ' flow control.
        Even.CheckState = CheckState.Checked
        Bit1.CheckState = CheckState.Checked
        Flow_None.CheckState = CheckState.Checked

    End Sub

#Region "Using Buttons to Connect/Disconnect Ethernet"

    '   Handle the Connect/Disconnect Button click event
    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        ' Connection state is read from the button text, so it must match the strings set in
        ' ConnectedUI and DisconnectedUI.
        If btnConnect.Text = "Disconnect Ethernet" Then ' Checking button's text to determine if currently connected
            Try
                ' Close the socket
                SyncLock ClientSocket
                    ClientSocket.Shutdown(SocketShutdown.Both)
                    ClientSocket.Close()
                End SyncLock

                DisconnectedUI()
                TextBox1.Text = "Client Disconnected"

            Catch
                ' Shutdown fails when the connection is already gone; close the socket anyway
                ClientSocket.Close()
                DisconnectedUI()
            End Try
        Else
            ' Create a new socket
            ClientSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            Try
                ' Create IP address and end point objects so that we can connect
                Dim serverIp As IPAddress = Array.Find(Dns.GetHostEntry(txtAddress.Text).AddressList, Function(a) a.AddressFamily = AddressFamily.InterNetwork)
                ' txtPort.Text is converted implicitly, and non-numeric text throws here.
                Dim serverEndPoint As IPEndPoint = New IPEndPoint(serverIp, txtPort.Text)

                ' Begin asynchronously connecting to the server 
                ClientSocket.BeginConnect(serverEndPoint, AddressOf Connected, Nothing)
            Catch ex As Exception
                ' An unknown host, one with no IPv4 address, or a port that is not a number
                ClientSocket.Close()
                DisconnectedUI()
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ' Handles connection and display the NEW connection
    Public Sub Connected(ByVal ar As IAsyncResult)
        Try
            ' Complete the BeginConnect, the socket is now connected
            ClientSocket.EndConnect(ar)

            ' A new connection is established so let's update the form by calling the ConnectedUI
            Dim d As New SimpleCallback(AddressOf ConnectedUI)
            ' Invoke blocks until ConnectedUI has run, so the UI shows Connected before the first
            ' BeginReceive is posted.
            Invoke(d)

            ' Begin receiving data
            ClientSocket.BeginReceive(recvBuffer, 0, recvBuffer.Length, SocketFlags.None, AddressOf ReceivedData, Nothing)
        Catch ex As Exception
            ' Unable to connect, let's display an error message
            ClientSocket.Close()
            CallDisconnectedUI()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ' Handle received data from the server via the ClientSocket
    Public Sub ReceivedData(ByVal ar As IAsyncResult)
        Dim NumberOfBytesReceived As Integer

        Try
            ' Complete the BeginReceive 
            SyncLock ClientSocket
                NumberOfBytesReceived = ClientSocket.EndReceive(ar)
            End SyncLock

        Catch ex As Exception
            ' An error occurred while attempting to receive the data
            CallDisconnectedUI()

            ' Closing the socket locally makes EndReceive throw, which ends the receive loop here
            ' without posting another BeginReceive.
            Exit Sub
        End Try

        ' Zero bytes means the server closed the connection, so no further receive is posted.
        If NumberOfBytesReceived = 0 Then
            ClientSocket.Close()
            CallDisconnectedUI()
            CallServerDisconnected()
        Else
            ' Convert the received data into a string
            Dim s As String = System.Text.Encoding.ASCII.GetString(recvBuffer, 0, NumberOfBytesReceived)

            ' handle received text sent by server, via DelegateProcedure
            CallDisplayTextCallback(s)

            ' Continue receiving data
            ClientSocket.BeginReceive(recvBuffer, 0, recvBuffer.Length, SocketFlags.None, AddressOf ReceivedData, Nothing)
        End If
    End Sub

    ' Handle direct calls to DisplayText(string)
    Private Sub CallDisplayTextCallback(ByVal Text As String)
        Dim d As New DisplayTextCallback(AddressOf DisplayText)
        Invoke(d, New Object() {Text})
    End Sub
    ' Display text to the TextBox1 textbox
    Public Sub DisplayText(ByVal Text As String)
        ' The text is replaced rather than appended, so each chunk triggers a separate serial
        ' write.
        TextBox1.Text = Text
    End Sub

    ' Handle direct calls to DisconnectedUI()
    Private Sub CallDisconnectedUI()
        Dim d As New SimpleCallback(AddressOf DisconnectedUI)
        Invoke(d)
    End Sub

#End Region

#Region "UI FUNCTIONS"
    Public Sub ConnectedUI()
        ' Update UI so that the user knows we are ethernet connected
        btnConnect.Text = "Disconnect Ethernet"
        Label11.Text = "Connected"
        btnSend.Enabled = True
        ' txtSend is multiline without AcceptsReturn, so pressing Enter in it clicks btnSend.
        Me.AcceptButton = Me.btnSend
        txtSend.ReadOnly = False
        txtPort.ReadOnly = True
        txtAddress.ReadOnly = True
    End Sub
    Public Sub DisconnectedUI()
        ' Update UI so that the user knows the ethernet socket has been disconnected
        btnConnect.Text = "Connect Ethernet"
        Label11.Text = "Not Connected"
        btnSend.Enabled = False
        Me.AcceptButton = Nothing
        txtSend.ReadOnly = True
        txtPort.ReadOnly = False
        txtAddress.ReadOnly = False
    End Sub
#End Region

#Region "GUI FUNCTIONS"
    '  Server disconnected
    Private Sub CallServerDisconnected()
        Dim d As New DisconnectedCallback(AddressOf ServerDisconnected)
        Invoke(d)
    End Sub
    Public Sub ServerDisconnected()
        TextBox1.Text = "Server Disconnected"
    End Sub
    '   Send data from client to server

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        SendServer()
    End Sub

    Private Sub SendServer()
        If ClientSocket Is Nothing OrElse Not ClientSocket.Connected Then Exit Sub

        Dim str As String = txtSend.Text

        ' vbNewLine is CR LF, added only when missing.
        If Not str.EndsWith(vbNewLine) Then str += vbNewLine

        ' ASCII encoding sends any non-ASCII character as "?".
        Dim sendData() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(str)

        ' Send data to the connected server
        Try
            SyncLock ClientSocket
                ClientSocket.Send(sendData, sendData.Length, SocketFlags.None)
            End SyncLock
        Catch ex As SocketException
            ' The connection is gone; show the error and keep the text
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Clear raises txtSend_TextChanged with empty text, which sends nothing.
        txtSend.Clear()

        txtSend.Focus()
    End Sub
#End Region

#Region "Using Buttons to Connect/Disconnect Serial"
    Private Sub Serial_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Serial_Connect.Click
        '  SERIAL PORT CONNECTIONS
        If Serial_Connect.Text = "Connect Serial Port" Then 'check to see if connected to serial port
            ' PortName cannot be changed on an open port, so any earlier session is closed before
            ' reconfiguring.
            If SerialPort.IsOpen = True Then
                SerialPort.Close()
            End If
            Try
                With SerialPort
                    .PortName = Port.Text 'set the port to the port combo box setting
                    ' Baud.Text and Bits.Text are converted implicitly, so non-numeric text
                    ' throws. That is caught below and shown.
                    .BaudRate = Baud.Text 'set the baud rate to the baud combo box setting
                    .Parity = parityValue 'set the Parity to the parity check box setting
                    .DataBits = Bits.Text 'set the data bits to the data bits combo setting
                    .StopBits = stopBitsValue 'set the stop bits to the stop bits check box setting
                    .Handshake = handshakeValue 'set the flow control to the flow control setting
                End With
                SerialPort.Open() 'open the serial port connection

                Serial_Connect.Text = "Disconnect Serial Port" 'change connect button to disconnect
                Label12.Text = "Connected" 'change connect status label to connected

                Port.Enabled = False 'disable port combo
                Baud.Enabled = False 'disable baud combo 
                Bits.Enabled = False 'disable bits combo
                Odd.Enabled = False
                Even.Enabled = False
                None.Enabled = False
                Bit1.Enabled = False
                Bit2.Enabled = False
                Flow_Hardware.Enabled = False
                Flow_None.Enabled = False


            Catch ex As Exception 'catch errors with oppening the serial port
                MsgBox(ex.ToString)
            End Try
        ElseIf Serial_Connect.Text = "Disconnect Serial Port" Then 'now if we are connected to a port and we are disconnecting
            SerialPort.Close() 'close the serial port

            Serial_Connect.Text = "Connect Serial Port" 'change disconnect button to connect
            Label12.Text = "Not Connected" 'change connect status label to not connected

            Port.Enabled = True 'enable port combo
            Baud.Enabled = True 'enable baud combo 
            Bits.Enabled = True 'enable bits combo
            Odd.Enabled = True
            Even.Enabled = True
            None.Enabled = True
            Bit1.Enabled = True
            Bit2.Enabled = True
            Flow_Hardware.Enabled = True
            Flow_None.Enabled = True

        End If
    End Sub

    Private Sub None_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles None.CheckedChanged
        If None.Checked Then
            Odd.Checked = False
            Even.Checked = False
            parityValue = Parity.None
        End If
    End Sub

    Private Sub Odd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Odd.CheckedChanged
        If Odd.Checked Then
            Even.Checked = False
            None.Checked = False
            parityValue = Parity.Odd
        End If
    End Sub

    Private Sub Even_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Even.CheckedChanged
        If Even.Checked Then
            Odd.Checked = False
            None.Checked = False
            parityValue = Parity.Even
        End If
    End Sub

    Private Sub Bit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bit1.CheckedChanged
        If Bit1.Checked = True Then
            Bit2.Checked = False
            stopBitsValue = StopBits.One
        End If

    End Sub

    Private Sub Bit2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bit2.CheckedChanged
        If Bit2.Checked = True Then
            Bit1.Checked = False
            stopBitsValue = StopBits.Two
        End If
    End Sub

    Private Sub Flow_Hardware_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Flow_Hardware.CheckedChanged
        If Flow_Hardware.Checked = True Then
            Flow_None.Checked = False
            handshakeValue = Handshake.RequestToSend
        End If

    End Sub

    Private Sub Flow_None_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Flow_None.CheckedChanged
        If Flow_None.Checked = True Then
            Flow_Hardware.Checked = False
            handshakeValue = Handshake.None
        End If
    End Sub

    ''' <summary>
    ''' Any assignment to TextBox1.Text lands here, including the "Client Disconnected" and "Server
    ''' Disconnected" messages, so while the serial port is open those are written to it too.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If SerialPort.IsOpen = True Then
            Dim str As String = TextBox1.Text

            ' CR LF is added only when missing.
            If Not str.EndsWith(vbNewLine) Then str += vbNewLine

            SerialPort.Write(str)

        End If
    End Sub

    Private Sub DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort.DataReceived
        ' DataReceived fires on a serial-port worker thread. BeginInvoke does not wait, since Close
        ' on the UI thread waits for that thread to finish.
        txtSend.BeginInvoke(New myDelegate(AddressOf updateTextBox), New Object() {})
    End Sub

    Public Sub updateTextBox()
        With txtSend
            ' AppendText raises txtSend_TextChanged even though txtSend may be ReadOnly.
            ' ReadExisting runs on the UI thread because of the BeginInvoke, maybe after Close.
            If SerialPort.IsOpen Then .AppendText(SerialPort.ReadExisting)
        End With
    End Sub
#End Region

#End Region

    '   If the user presses the enter key, use the SendServer sub.
    Private Sub txtSend_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSend.TextChanged
        If SerialPort.IsOpen = True Then
            Dim str As String = txtSend.Text

            ' Serial input collects in txtSend, and only a complete line ending in CR LF is
            ' forwarded. SendServer then clears the box, and the empty text it raises here does
            ' not end in a newline, so nothing is sent twice.
            If str.EndsWith(vbNewLine) Then Call SendServer()
        End If
    End Sub

End Class
