Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Covers what a client meets on the server's ports: the state of the main window after start, the
''' CONNECT handshake with its password and protocol checks, and commands sent before connecting. It
''' also covers a plain browser request, the UDP port one above the TCP port, and two clients at
''' once. Tests that need a password wrap their work in server.WithPassword, so the shared fixture
''' does not keep the password afterwards.
''' </summary>
<Collection("server")>
Public Class ConnectionTests
    Private ReadOnly server As ServerFixture

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    <Fact>
    Public Sub StartOpensTheFilledWindowAndRunsTheServer()
        Assert.True(server.Ui(Function() server.Form.Visible))
        Assert.Equal(FormWindowState.Normal, server.Ui(Function() server.Form.WindowState))
        ' The port box and the touch speed of 7 are the values the fixture's start is expected to
        ' fill in.
        Assert.Equal("9099", server.Ui(Function() server.Form.txtPort.Text))
        Assert.Equal(7, server.Ui(Function() server.Form.trackPointerSpeedTouch.Value))
        Assert.Equal("Running", server.Ui(Function() server.Form.lblStatus.Text))
        Assert.Equal(Environment.MachineName, server.Ui(Function() server.Form.lblName.Text))
        Assert.True(server.Ui(Function() server.Form.chkIPAll.Checked))
    End Sub

    <Fact>
    Public Sub ConnectChecksPasswordAndProtocolVersion()
        server.WithPassword("secret", Sub()
            Using client As New TestClient(ServerFixture.PORT)
                ' CONNECT takes the password, the protocol version and one more field. Version "1"
                ' is refused later with a prompt to update, while "4" is accepted.
                client.Send("CONNECT", "", "4", "1")
                ' A refused CONNECTED answer carries NO, the platform tag, the machine name and a
                ' message in field 4.
                Assert.Equal({"CONNECTED", "NO", "WIN", Environment.MachineName, "Please enter a password"}, client.Expect("CONNECTED").Take(5))
                client.Send("CONNECT", "wrong", "4", "1")
                Assert.Equal("Incorrect password", client.Expect("CONNECTED")(4))
                client.Send("CONNECT", "secret", "1", "1")
                Assert.Contains("update the app", client.Expect("CONNECTED")(4))
                client.Send("CONNECT", "secret", "4", "1")
                Dim answer As String() = client.Expect("CONNECTED")
                Assert.Equal("YES", answer(1))
                ' On success, field 5 must be six two-digit upper-case hex groups joined by
                ' colons, and field 6 echoes the protocol version.
                Assert.Matches("^([0-9A-F]{2}:){5}[0-9A-F]{2}$", answer(5))
                Assert.Equal("4", answer(6))
                ' A successful connect is followed by a HOTKEYS message.
                Assert.NotNull(client.Expect("HOTKEYS"))
            End Using
                                      End Sub)
    End Sub

    <Fact>
    Public Sub CommandsBeforeConnectChangeNothing()
        ' Waiting for no clients ensures this socket starts unauthenticated rather than reusing a
        ' session.
        server.WaitForNoClients()
        Using client As New TestClient(ServerFixture.PORT)
            client.Send("MOVE", "10", "-5")
            client.Send("KEY", "a", "")
            ' No input event within 1.5 seconds shows that MOVE and KEY were ignored without a
            ' CONNECT.
            Assert.Null(server.Helper.NextEvent(1500))
        End Using
    End Sub

    <Fact>
    Public Sub BrowserGetsTheSuccessPage()
        Using client As New TestClient(ServerFixture.PORT)
            ' A raw HTTP request on the same TCP port is answered with an HTTP/1.0 page, read
            ' until the server closes the connection.
            client.SendRaw("GET / HTTP/1.1" & vbCrLf & "Host: localhost" & vbCrLf & vbCrLf)
            Dim page As String = client.ReadAll()
            Assert.StartsWith("HTTP/1.0 200 OK", page)
            Assert.Contains("was able to receive your request", page)
        End Using
    End Sub

    <Fact>
    Public Sub PingAndCommandsOnTheUdpPortAreTaken()
        ' A connected TCP client stays open while the datagrams below go to the UDP port, PORT +
        ' 1.
        Using udp As New UdpClient(), client As TestClient = server.Connected()
            udp.Client.ReceiveTimeout = 5000
            Dim ping As Byte() = Encoding.ASCII.GetBytes("PINGUDP" & ChrW(4))
            udp.Send(ping, ping.Length, "127.0.0.1", ServerFixture.PORT + 1)
            Dim from As New IPEndPoint(IPAddress.Any, 0)
            Assert.Equal("GOTPINGUDP", Encoding.ASCII.GetString(udp.Receive(from)))
            ' A command datagram is read as long as it is, not as long as the buffer.
            Dim key As Byte() = Encoding.ASCII.GetBytes("KEY" & ChrW(30) & "a" & ChrW(4))
            udp.Send(key, key.Length, "127.0.0.1", ServerFixture.PORT + 1)
            Assert.Equal("KEY_EVENT|a||0", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub TwoClientsEachGetTheirOwnAnswers()
        server.WithPassword("pw", Sub()
            Using first As New TestClient(ServerFixture.PORT), second As New TestClient(ServerFixture.PORT)
                first.Send("CONNECT", "wrong", "4", "1")
                second.Send("CONNECT", "pw", "4", "1")
                Assert.Equal("NO", first.Expect("CONNECTED")(1))
                Assert.Equal("YES", second.Expect("CONNECTED")(1))
                ' The second client's YES must not also reach the first client, so no further
                ' CONNECTED arrives there within a second.
                Assert.Null(first.Expect("CONNECTED", 1000))
            End Using
                                      End Sub)
    End Sub
End Class
