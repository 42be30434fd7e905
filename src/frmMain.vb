Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.Runtime.CompilerServices
Imports System.ServiceProcess
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.Management
Imports System.Drawing.Imaging
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "declarations"
    ''' <summary>
    ''' TCP port the listener binds to; the datagram listener takes the next port up, so the default
    ''' 9099 gives UDP port 9100. It is converted with CInt for binding and CUShort for the network
    ''' advertisement.
    ''' </summary>
    Dim localPort As Long

    ''' <summary>
    ''' Every accepted TCP connection, keyed by its socketID. connectionRequest adds entries under
    ''' SyncLock, dataArrival removes them when a connection closes or fails, and stopServer closes
    ''' and clears them all. clientDisconnected treats a count of zero as the last client having
    ''' left.
    ''' </summary>
    Dim handlers As Dictionary(Of String, StateObject)

    ''' <summary>
    ''' The one datagram socket, bound in startUDPServer and closed by stopServer and quitProgram;
    ''' each receive posts the next one.
    ''' </summary>
    Dim UDPlistener As Socket
    Dim clientEndpoint As EndPoint
    ''' <summary>
    ''' Address of the connection accepted most recently, shared by all connections; usesTetheredIP
    ''' and the allowedIPs entry read it during CONNECT.
    ''' </summary>
    Dim clientIP As String
    ''' <summary>
    ''' Read once at load by getMACAddress and sent in every CONNECTED reply; empty when no
    ''' interface qualifies.
    ''' </summary>
    Dim MACAddress As String
    Dim allowedIPs As HashMap
    ''' <summary>
    ''' Copied from settings by startServer; an empty value lets any CONNECT through without a
    ''' password.
    ''' </summary>
    Dim serverPass As String

    ''' <summary>
    ''' Program name last reported by notifyAppChange; sendProgramKey looks up the current program's
    ''' keys by it, and an accepted CONNECT clears it.
    ''' </summary>
    Dim currentAppName As String
    ' Each thread keeps the connection it works for, so answers go to the connection that asked.
    <ThreadStatic> Shared currentStateObject As StateObject

    ''' <summary>
    ''' One flag for all connections: while it is False, executeCommand runs only CONNECT and QUIT.
    ''' An accepted CONNECT sets it, a refused one clears it, and so does the last client leaving.
    ''' </summary>
    Private allowClientControl As Boolean
    ''' <summary>
    ''' Cleared on every CONNECT attempt and when the last client leaves; PresentationTimer_Tick
    ''' compares it with presentationPolling to start or stop slide polling.
    ''' </summary>
    Private presentationModeEnabled As Boolean


#End Region

    ''' <summary>
    ''' The socket is bound to every local address, whatever UseIP says. A failure here is only
    ''' logged, and the TCP server keeps running without datagrams.
    ''' </summary>
    Private Sub startUDPServer()
        Try
            UDPlistener = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

            UDPlistener.Bind(New IPEndPoint(IPAddress.Any, localPort + 1))

            StartUDPReceive()

        Catch ex As Exception
            showConnectionError("startUDPServer:" + ex.Message)
        End Try

    End Sub

    'Modified from: http://msdn.microsoft.com/en-us/library/5w7b7x5f(v=vs.80).aspx
    Private Sub StartUDPReceive()
        Try
            Dim Buffer As [Byte]()
            Dim receiveEndpoint As EndPoint = New IPEndPoint(IPAddress.Any, 0)

            ' ReDim takes the upper bound, so the buffer holds 1025 bytes.
            ReDim Buffer(1024)

            ' The buffer is passed as the async state so UDPDataReceived decodes the same array;
            ' every receive gets a fresh buffer. The endpoint given here is a placeholder, and the
            ' real sender is read back in EndReceiveFrom.
            UDPlistener.BeginReceiveFrom(Buffer, 0, Buffer.Length, SocketFlags.None, receiveEndpoint, AddressOf UDPDataReceived, Buffer)

        Catch ex As Exception
        End Try
    End Sub

    'Modified from: http://msdn.microsoft.com/en-us/library/5w7b7x5f(v=vs.80).aspx
    Private Sub UDPDataReceived(ByVal ar As IAsyncResult)
        ' Stays -1 when EndReceiveFrom throws, for example on a closed listener, and then no new
        ' receive is posted below.
        Dim receivedCount As Integer = -1

        Try
            ' Variable for endpoint data
            Dim senderEndpoint As EndPoint
            senderEndpoint = New IPEndPoint(IPAddress.Any, 0)

            ' EndReceiveFrom fills senderEndpoint with the datagram's actual source, which the
            ' ping reply is sent back to.
            receivedCount = UDPlistener.EndReceiveFrom(ar, senderEndpoint)

            Dim Buffer As [Byte]() = DirectCast(ar.AsyncState, [Byte]())

            ' Datagrams are decoded as ASCII, so any byte above 127 becomes '?'; TCP data is
            ' decoded as UTF-8 instead.
            Dim receivedData As String = Encoding.ASCII.GetString(Buffer, 0, receivedCount)

            ' A ping is answered straight to the sender from this pool thread. Any other datagram
            ' goes to processCommand without a connection, so replies it causes go to whatever
            ' currentStateObject the UI thread last held.
            If strLeft(receivedData, 7) = "PINGUDP" Then
                Dim pongMessage As Byte() = Encoding.ASCII.GetBytes("GOTPINGUDP")

                UDPlistener.BeginSendTo(pongMessage, 0, pongMessage.Length, SocketFlags.None, senderEndpoint, AddressOf UDPSendComplete, senderEndpoint)
            Else
                processCommand(receivedData)
            End If

        Catch ex As Exception
            showConnectionError("UDPDataReceived:" + ex.Message)
        End Try
        ' Once a datagram has come in, a failure in handling it does not stop the listening. A
        ' closed listener receives nothing, and its receive ends here.
        If receivedCount >= 0 Then StartUDPReceive()
    End Sub

    ''' <summary>
    ''' Adds the end-of-command marker, as TCP messages do. BeginSend has no destination, so handler
    ''' must already be a connected socket.
    ''' </summary>
    Sub sendUDPMessage(ByVal handler As Socket, ByVal message As String)
        sendUDPData(handler, message + EOFChar)
    End Sub

    Public Sub sendUDPData(ByVal handler As Socket, ByVal data As String)

        Dim byteData As Byte() = Encoding.ASCII.GetBytes(data)
        handler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AddressOf UDPSendComplete, Nothing)

    End Sub

    ''' <summary>
    ''' Errors in completing a datagram send are discarded.
    ''' </summary>
    Private Sub UDPSendComplete(ByVal ar As IAsyncResult)

        Try
            Dim bytesSent As Integer = UDPlistener.EndSend(ar)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' False for a missing state, a missing socket or an exception while reading. Connected reports
    ''' the state as of the socket's last operation, not a fresh check of the link.
    ''' </summary>
    Private Function isConnected(ByVal thisStateObject As StateObject) As Boolean
        If Not thisStateObject Is Nothing Then
            If Not thisStateObject.workSocket Is Nothing Then
                Try

                    Return thisStateObject.workSocket.Connected
                Catch ex As Exception
                    showConnectionError("isConnectedError:" + ex.Message)
                End Try
            End If
        End If

        Return False

    End Function

    'modified from:http://msdn.microsoft.com/en-us/library/bew39x2a(v=vs.80).aspx
    Public Sub dataArrival(ByVal ar As System.IAsyncResult)
        ' Set the state machine and worker socket

        Dim incomingStr As String = String.Empty
        ' The same StateObject travels through every read of one connection: connectionRequest
        ' posts the first receive, and each call here posts the next one.
        Dim thisStateObject As StateObject = CType(ar.AsyncState, StateObject)

        ''  Set a new worker socket to the state machine socket
        Dim handler As Socket = thisStateObject.workSocket

        Dim readChars As Integer

        ' A socket that already reports disconnected gets no further receive, so reading for this
        ' connection simply ends.
        If handler.Connected Then

            Try
                '  Read the arbitrary number of data bytes off the socket
                readChars = handler.EndReceive(ar)
                ' Zero bytes means the peer closed its side in an orderly way; that is handled in
                ' the Else branch.
                If readChars > 0 Then

                    ' Set on this I/O thread because isHTTPRequest runs here, not on the UI
                    ' thread, and answers through currentStateObject.
                    currentStateObject = thisStateObject

                    clientEndpoint = New IPEndPoint(IPAddress.Any, 0)
                    Dim incomingData As String = System.Text.Encoding.UTF8.GetString(thisStateObject.buffer, 0, readChars)

                    thisStateObject.commitToBuffer(readChars) 'This clears out the buffer, and stores commands in the stringbuffer

                    ' The string buffer holds everything received since the last complete command,
                    ' so a command split over several 16-byte reads is seen whole once its end
                    ' marker arrives.
                    incomingStr = thisStateObject.getStringBuffer()

                    ' A browser opening the port gets a page back. From then on the buffer is
                    ' emptied after every read, so nothing it sends is run as a command.
                    If isHTTPRequest(incomingStr) = True Then
                        ' The rest of the request is read and dropped until the browser closes.
                        thisStateObject.setBuff("")
                        handler.BeginReceive(thisStateObject.buffer, 0, 16, SocketFlags.None, AddressOf dataArrival, thisStateObject)
                        Exit Sub
                    End If

                    ' Check for end of data tag. 
                    currentStateObject = thisStateObject
                    ' Everything up to and including the last marker is complete. For example,
                    ' with "MOVE", separator, "3", separator, "4", marker, then "KEY", separator,
                    ' "a", pos is 8; the first 9 characters are processed and "KEY", separator,
                    ' "a" is kept for the next read.
                    Dim pos As Integer = incomingStr.LastIndexOf(EOFChar)

                    ' pos > 0 rather than >= 0: when the only marker is the very first character,
                    ' nothing is split off or run on this read.
                    If pos > 0 Then
                        Dim remainder As String
                        'Extract commands
                        remainder = incomingStr.Substring(pos + EOFChar.Length)
                        incomingStr = incomingStr.Substring(0, pos + EOFChar.Length)

                        thisStateObject.setBuff(remainder)
                    End If

                    If pos > 0 Then

                        ' Splitting text that ends in the marker leaves an empty last element,
                        ' which the length check below skips.
                        Dim commands() As String = Split(incomingStr, EOFChar, -1, CompareMethod.Text)

                        For i As Integer = 0 To UBound(commands)

                            If (commands(i).Length > 0) Then
                                ' processCommand blocks this I/O thread while the UI thread runs
                                ' the command, so one connection's commands run one at a time and
                                ' in order.
                                processCommand(commands(i), thisStateObject)
                            End If

                        Next i

                    End If
                    ' The next 16-byte read is posted only after every command is done, so reads
                    ' on one connection never overlap.
                    handler.BeginReceive(thisStateObject.buffer, 0, 16, SocketFlags.None, AddressOf dataArrival, thisStateObject)

                Else ' If no data was recieved or socket is closed then the connection is considered to be 

                    Utils.debugPrint("Connection closed")
                    ' The connection is removed, its socket closed, and clientDisconnected queued
                    ' on the UI thread without waiting, so the handlers count is already lower
                    ' when it runs.
                    If handlers.ContainsKey(thisStateObject.socketID) = True Then handlers.Remove(thisStateObject.socketID)

                    handler.Close()
                    handler = Nothing
                    mainClientDisconnected()

                End If
            Catch ex As Exception

                ' A socket already closed has no endpoint to read, and nothing is left to do.
                Dim remoteEndPoint As IPEndPoint = Nothing
                ' On a read error the socket may already be closed, so its remote address is read
                ' inside its own Try.
                Try
                    remoteEndPoint = CType(handler.RemoteEndPoint, IPEndPoint)
                Catch endPointEx As ObjectDisposedException
                End Try

                If remoteEndPoint IsNot Nothing AndAlso remoteEndPoint.Address.ToString() <> "127.0.0.1" Then
                    If handlers.ContainsKey(thisStateObject.socketID) = True Then handlers.Remove(thisStateObject.socketID)
                    Utils.debugPrint("Data receive error: " + ex.Message)
                    mainRestartServer()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Errors are only written to the console.
    ''' </summary>
    Private Sub showConnectionError(ByVal myError As String)
        Console.WriteLine(myError)
    End Sub

    ''' <summary>
    ''' True only for text that starts with "GET" and whose part before the first "/" trims to
    ''' "GET". For example, "GET / HTTP/1.1" gives tokens(0) = "GET ", but "GETX/" does not match.
    ''' It replies synchronously on this thread's currentStateObject.
    ''' </summary>
    Private Function isHTTPRequest(ByVal request As String) As Boolean

        If strLeft(request, 3) = "GET" Then
            Dim tokens As String() = request.Split("/"c)

            'GET / HTTP/1.1
            'A browser is trying to send a request. Send a response and end the sending side; the
            'socket is closed when the browser closes its end
            If tokens.Length > 0 Then
                If tokens(0).Trim() = "GET" Then

                    ' The page names this machine, so a browser shows which computer answered.
                    Dim SendBuf As String = "<HTML><HEAD><TITLE>Success!</TITLE><meta name=""viewport"" content=""width=device-width,user-scalable=no"" /></HEAD><BODY BGCOLOR=#000000><br><br><p style=""font:12pt arial,geneva,sans-serif; text-align:center; color:green; font-weight:bold;"" >The Mobile TallaTor server running on """ & _
                        Environment.MachineName & _
                        """ was able to receive your request.</p></BODY></HTML>" + vbCrLf
                    ' The body is encoded with the system default encoding, and Content-Length
                    ' counts those bytes, so the header matches what is sent.
                    Dim byteArray = System.Text.Encoding.Default.GetBytes(SendBuf)
                    Dim ResponseHeader As String
                    ResponseHeader = "HTTP/1.0 200 OK " + vbCrLf + "Server: Mobile TallaTor Server " + vbCrLf + "Content-Type: text/html " + vbCrLf & "Content-Length: " & byteArray.Length & vbCrLf + vbCrLf
                    Dim byteHeader = Encoding.ASCII.GetBytes(ResponseHeader)

                    If Not currentStateObject Is Nothing Then
                        If Not currentStateObject.workSocket Is Nothing Then

                            Try
                                Dim handler As Socket = currentStateObject.workSocket
                                ' Nagle's algorithm is turned back on for this reply; every other
                                ' send sets NoDelay to True.
                                handler.NoDelay = False

                                If handler.Connected = True Then
                                    handler.Send(byteHeader, 0, byteHeader.Length, SocketFlags.None)
                                    handler.Send(byteArray, 0, byteArray.Length, SocketFlags.None)
                                    ' Only the sending side is shut down. The browser's own close
                                    ' later reaches dataArrival as a zero-byte read, which removes
                                    ' the connection.
                                    handler.Shutdown(SocketShutdown.Send)
                                End If

                            Catch
                            End Try
                        End If
                    End If

                    ' True whether or not the reply could be sent, so the caller stops treating
                    ' the text as commands either way.
                    Return True

                End If
            End If
        End If
        Return False

    End Function

    Public Sub sendJpgImageToClient(ByVal theImage As Image, ByVal filename As String)
        Dim myCodecInfo As ImageCodecInfo()
        Dim jpgEncoder As ImageCodecInfo = Nothing
        Dim myEncoderParameters As EncoderParameters
        Dim myByteData As Byte()

        myCodecInfo = ImageCodecInfo.GetImageEncoders()

        ' The loop does not stop at a match, so the last encoder with the JPEG MIME type is the
        ' one used.
        For Each ici As ImageCodecInfo In myCodecInfo
            If ici.MimeType = "image/jpeg" Then
                jpgEncoder = ici
            End If
        Next

        myEncoderParameters = New EncoderParameters(1)

        ' JPEG quality 90 on the 0–100 scale.
        myEncoderParameters.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, 90L)

        Dim memStream As New MemoryStream
        theImage.Save(memStream, jpgEncoder, myEncoderParameters)

        ' The upper bound is the length minus 1, so the array holds exactly the encoded bytes.
        ' Save leaves the stream at its end, hence the rewind before reading.
        ReDim myByteData(CInt(memStream.Length) - 1)
        memStream.Position = 0
        memStream.Read(myByteData, 0, CInt(memStream.Length))
        sendFileToClient(myByteData, filename)
        myEncoderParameters = Nothing
        memStream = Nothing
        myByteData = Nothing
    End Sub

    ''' <summary>
    ''' Frame: FileInfoChar, the file name, EORChar, the byte count in decimal, FileStartChar, the
    ''' raw bytes, then FileEndChar, with no EOFChar. A 2048-byte "a.jpg" gets the header text
    ''' "a.jpg", separator, "2048" between its start characters. The count is given because the raw
    ''' bytes may contain any marker value.
    ''' </summary>
    Sub sendFileToClient(ByVal byteData As Byte(), ByVal filename As String)
        Dim commandData As Byte() = {}
        commandData = ArrayConcat(commandData, Encoding.UTF8.GetBytes(FileInfoChar & filename & EORChar & byteData.Length & FileStartChar))
        commandData = ArrayConcat(commandData, byteData)
        commandData = ArrayConcat(commandData, Encoding.UTF8.GetBytes(FileEndChar))

        sendRawDataToClient(commandData)
        commandData = Nothing
    End Sub

    ''' <summary>
    ''' Sends bytes as given, with no end marker, to the calling thread's currentStateObject.
    ''' Nothing is sent when there is no connection or it is not connected, and errors are
    ''' discarded.
    ''' </summary>
    Sub sendRawDataToClient(ByVal byteData As Byte())
        If Not currentStateObject Is Nothing Then
            If Not currentStateObject.workSocket Is Nothing Then
                Try
                    Dim handler As Socket = currentStateObject.workSocket
                    handler.NoDelay = True
                    If handler.Connected = True Then
                        handler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AddressOf SendComplete, handler)
                    End If
                Catch
                End Try
            End If
        End If
    End Sub

    Sub sendDataToClient(ByVal dataString As String)
        ' Text messages go as UTF-8 with EOFChar appended, the same framing dataArrival expects
        ' from clients.
        Dim byteData As Byte() = System.Text.Encoding.UTF8.GetBytes(dataString & EOFChar)

        If Not currentStateObject Is Nothing Then
            If Not currentStateObject.workSocket Is Nothing Then

                Try
                    Dim handler As Socket = currentStateObject.workSocket
                    handler.NoDelay = True
                    If handler.Connected = True Then
                        handler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AddressOf SendComplete, handler)
                    End If
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Invoke runs the send on the UI thread and waits for it, so the message goes to the
    ''' connection whose command the UI thread handled last, not to a connection of the calling
    ''' thread.
    ''' </summary>
    Public Sub mainSendDataToClient(ByVal command As String)
        Dim pstSendDataDelegate As New PassThroughSendDataDelegate(AddressOf Me.sendDataToClient)

        Me.Invoke(pstSendDataDelegate, New Object() {command})
    End Sub

    ''' <summary>
    ''' The socket travels as the async state; send errors are discarded.
    ''' </summary>
    Private Sub SendComplete(ByVal ar As IAsyncResult)

        Dim handler As Socket = CType(ar.AsyncState, Socket)

        Try

            Dim bytesSent As Integer = handler.EndSend(ar)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes the socket once the send has completed, so the whole buffer is handed over before the
    ''' close.
    ''' </summary>
    Private Sub SendCompleteAndClose(ByVal ar As IAsyncResult)

        Dim handler As Socket = CType(ar.AsyncState, Socket)

        Try

            Dim bytesSent As Integer = handler.EndSend(ar)

            handler.Close()
            handler = Nothing
            Utils.debugPrint("Data Sent Bytes: " + CStr(bytesSent))

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: client protocol too new, too old, link-local client
    ''' address, then password. Only the first failing reason is reported.
    ''' </summary>
    Private Sub connectRequestForPassword(ByVal pass As String, ByVal proVersion As Long)
        Dim errorMessage As String = ""
        Dim upgradeNeeded As Boolean = False
        Dim connectOK As Boolean = False
        presentationModeEnabled = False 'If we are connecting, we just disconnected, so turn off presentation mode.

        ' A client with a newer protocol is refused with connectOK still False, and the upgrade
        ' prompt is shown below.
        If proVersion > Globals.PROTOCOL_VERSION Then
            errorMessage = "Please update the server and try connecting again"
            upgradeNeeded = True
        ElseIf proVersion < MIN_PROTOCOL_VERSION Then
            errorMessage = "The server is running a newer version than the app. Please update the app in the app store."
        ElseIf usesTetheredIP() = True Then
            'This is a transitional check (when moving over to tethered local internet sharing, from unicast tethering)
            'in order to exclude unicast tethered networks from accepting connections
            errorMessage = "The selected network interface is not supported."
        Else

            ' Both passwords are trimmed before comparing, so " abc " matches "abc". An empty
            ' server password accepts anything, including an empty one.
            If serverPass.Length <> 0 Then

                If pass.Length = 0 Then
                    errorMessage = "Please enter a password"
                ElseIf Trim(serverPass) <> Trim(pass) Then
                    errorMessage = "Incorrect password"
                ElseIf Trim(serverPass) = Trim(pass) Then
                    connectOK = True
                End If
            Else
                connectOK = True
            End If
        End If

        If connectOK = True Then
            allowClientControl = True
            ' Reply fields, separated by EORChar: CONNECTED, YES, WIN, machine name, message, MAC
            ' address, protocol version. A refusal has the same layout with NO and the error text.
            sendDataToClient("CONNECTED" + EORChar + "YES" + EORChar + "WIN" + EORChar + System.Environment.MachineName + EORChar + "Welcome" + EORChar + MACAddress + EORChar & PROTOCOL_VERSION)
            allowedIPs.setValue(clientIP, "1")

            ' These steps come after the CONNECTED reply, so HOTKEYS and the polling messages are
            ' sent after it on the same connection.
            currentAppName = ""
            checkAppActivity()
            initHotkeys()
            startApplicationPolling()
            startMediaPolling()

        Else
            allowClientControl = False
            sendDataToClient("CONNECTED" + EORChar + "NO" + EORChar + "WIN" + EORChar + System.Environment.MachineName + EORChar + errorMessage + EORChar + MACAddress + EORChar & PROTOCOL_VERSION)

        End If
        ' The message box is modal on the UI thread, and the I/O thread that invoked this command
        ' waits until it is closed and the update check is done.
        If upgradeNeeded = True Then
            restoreWindow()
            MsgBox("The app is running a newer version than the server, please update the server software now")
            Me.checkForUpdate()
        End If
    End Sub


#Region "server"
    ''' <summary>
    ''' Used when the stored port is 0; the datagram listener then uses 9100.
    ''' </summary>
    Public Const DEFAULT_SERVER_PORT As Integer = 9099
    ''' <summary>
    ''' Any nonzero z makes processMove send wheel events instead of moves.
    ''' </summary>
    Private Const SCROLL_AXES As Single = 1
    ''' <summary>
    ''' Moves whose size is more than 4 (absolute) get acceleration in scaleMove; exactly 4 does
    ''' not.
    ''' </summary>
    Private Const FAST_MOVE As Single = 4

    Dim listener As Socket
    ''' <summary>
    ''' Up flag of a click whose release is still waiting for clickDelayTimer; 0 when none is
    ''' waiting.
    ''' </summary>
    Dim pendingClickUp As Integer
    ''' <summary>
    ''' Whether slide polling is currently started, as last set by PresentationTimer_Tick.
    ''' </summary>
    Dim presentationPolling As Boolean
    Dim currentAppDescription As String = ""
    Dim currentAppPath As String = ""
    ''' <summary>
    ''' Nothing whenever nothing is being advertised; restartServer and stopBonjour rely on this.
    ''' </summary>
    Dim bonjour As Makaretu.Dns.ServiceDiscovery
    Dim bonjourProfile As Makaretu.Dns.ServiceProfile
    Private WithEvents mediaInterface As clsMediaInterface
    Private WithEvents powerpointInterface As clsPowerpointInterface

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The markers are set before anything else, since every message frame built or parsed
        ' later uses them. Each is a single character, so EOFChar.Length is 1.
        EOFChar = Chr(4)
        EORChar = Chr(30)
        EOUChar = Chr(31)
        EOGChar = Chr(29)
        FileStartChar = Chr(2)
        FileEndChar = Chr(3)
        FileInfoChar = Chr(1)
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf MYExceptionHandler
        AddHandler Application.ThreadException, AddressOf MYThreadHandler

        ' Created before startServer, which both stopServer and connectionRequest use.
        handlers = New Dictionary(Of String, StateObject)
        allowedIPs = New HashMap
        currentAppName = ""
        MACAddress = getMACAddress()
        applicationManager = New clsProcessMonitor
        mediaInterface = New clsMediaInterface
        powerpointInterface = New clsPowerpointInterface

        setAllSettings(False)
        fillSettings()
        lblName.Text = Environment.MachineName
        lblVersion.Text = My.Application.Info.Version.ToString(3)
        ' The window opens at start; the designer leaves it minimized.
        Me.WindowState = FormWindowState.Normal

        ' startServer sets localPort, which startBonjour advertises, so the server must start
        ' first.
        startServer()
        initServiceServer()
        If My.Settings.BonjourEnabled Then startBonjour()
        ' Ticks once per second.
        windowShowingTimer.Interval = 1000
        windowShowingTimer.Start()
        ' The incremental sync of managed remotes must not hold up the window.
        Threading.ThreadPool.QueueUserWorkItem(Sub(state) checkForNewRemotes())
    End Sub

    ''' <summary>
    ''' Fills the controls from settings and lists every IPv4 address of every interface. A UseIP of
    ''' "0" means all addresses and ticks chkIPAll. A saved address that is no longer present falls
    ''' back to the first one listed.
    ''' </summary>
    Private Sub fillSettings()
        txtPort.Text = CStr(getServerPort())
        txtPass.Text = My.Settings.Pass
        cmbIP.Items.Clear()
        For Each netInterface As NetworkInformation.NetworkInterface In NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            For Each address As NetworkInformation.UnicastIPAddressInformation In netInterface.GetIPProperties().UnicastAddresses
                If address.Address.AddressFamily = AddressFamily.InterNetwork Then cmbIP.Items.Add(address.Address.ToString())
            Next
        Next
        chkIPAll.Checked = (My.Settings.UseIP = "0")
        If cmbIP.Items.Contains(My.Settings.UseIP) Then
            cmbIP.SelectedItem = My.Settings.UseIP
        ElseIf cmbIP.Items.Count > 0 Then
            cmbIP.SelectedIndex = 0
        End If
        trackPointerSpeedTouch.Value = My.Settings.PointerSpeed
        trackAccelerationTouch.Value = My.Settings.PointerAcceleration
        trackPointerSpeedAirX.Value = My.Settings.PointerSpeedAirX
        trackPointerSpeedAirY.Value = My.Settings.PointerSpeedAirY
        trackAccelerationAir.Value = My.Settings.PointerAccelerationAir
        trackScrollXSpeed.Value = My.Settings.ScrollXSpeed
        trackScrollYSpeed.Value = My.Settings.ScrollYSpeed
        txtApplicationDir.Text = My.Settings.UseApplicationDir
        radioUseApplicationsFromDir.Checked = (My.Settings.UseApplicationDir <> "")
        radioUsePinnedApplications.Checked = (My.Settings.UseApplicationDir = "")
        mnuBonjour.Checked = My.Settings.BonjourEnabled
        mnuNonUSKeyboard.Checked = My.Settings.NonUSKeyboard
    End Sub

    ''' <summary>
    ''' A stored 0 means no port was chosen, and the default applies.
    ''' </summary>
    Private Function getServerPort() As Integer
        If My.Settings.ServerPort = 0 Then Return DEFAULT_SERVER_PORT
        Return My.Settings.ServerPort
    End Function

    ''' <summary>
    ''' Takes the first non-loopback interface with a 6-byte physical address, in the order the
    ''' system lists them, and formats its bytes as colon-separated hex pairs. It returns "" when no
    ''' interface qualifies.
    ''' </summary>
    Private Function getMACAddress() As String
        For Each netInterface As NetworkInformation.NetworkInterface In NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim bytes As Byte() = netInterface.GetPhysicalAddress().GetAddressBytes()
            If netInterface.NetworkInterfaceType <> NetworkInformation.NetworkInterfaceType.Loopback AndAlso bytes.Length = 6 Then
                Return BitConverter.ToString(bytes).Replace("-", ":")
            End If
        Next
        Return ""
    End Function

    Private Function usesTetheredIP() As Boolean
        ' Compares the first 8 characters of the last accepted address with the 169.254.
        ' link-local IPv4 range.
        Return strLeft(clientIP, 8) = "169.254."
    End Function

    Private Sub startServer()
        ' stopServer runs first, so a restart closes the old listeners and every connection before
        ' binding again.
        stopServer()
        ' The default port is stored, so a second copy asks the running one on the same port.
        If My.Settings.ServerPort = 0 Then My.Settings.ServerPort = DEFAULT_SERVER_PORT
        localPort = getServerPort()
        serverPass = My.Settings.Pass
        Dim bindAddress As IPAddress = IPAddress.Any
        ' TryParse leaves bindAddress Nothing when it fails, so it is set back to any address.
        If My.Settings.UseIP <> "0" AndAlso Not IPAddress.TryParse(My.Settings.UseIP, bindAddress) Then bindAddress = IPAddress.Any
        Try
            listener = bindListener(bindAddress)
        Catch ex As SocketException
            ' Another running copy holds the port: ask it to quit, then bind again.
            killSystemServerInstance(If(bindAddress.Equals(IPAddress.Any), IPAddress.Loopback, bindAddress))
            Dim waited As Integer = 0
            ' Retries every 250 ms for at most 10 seconds (40 waits), and binds again only once
            ' killedSystemServerInstance is set.
            Do While listener Is Nothing And waited < 10000
                Utils.pause(250)
                waited += 250
                If killedSystemServerInstance Then
                    Try
                        listener = bindListener(bindAddress)
                    Catch retryEx As SocketException
                    End Try
                End If
            Loop
        End Try
        ' Without a listener, the datagram listener is not started either, and the status shows
        ' the port as taken.
        If listener Is Nothing Then
            lblStatus.Text = "Port in use"
            Return
        End If
        ' The listener is passed as state so connectionRequest can post the next accept on the
        ' same socket.
        listener.BeginAccept(AddressOf connectionRequest, listener)
        startUDPServer()
        lblStatus.Text = "Running"
    End Sub

    Private Function bindListener(ByVal bindAddress As IPAddress) As Socket
        Dim newListener As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            newListener.Bind(New IPEndPoint(bindAddress, CInt(localPort)))
            ' Backlog of 10 pending connections. On failure the socket is closed, so it does not
            ' keep the port, and the exception goes back to startServer.
            newListener.Listen(10)
        Catch ex As SocketException
            newListener.Close()
            Throw
        End Try
        Return newListener
    End Function

    Private Sub stopServer()
        If Not listener Is Nothing Then listener.Close()
        listener = Nothing
        If Not UDPlistener Is Nothing Then UDPlistener.Close()
        UDPlistener = Nothing
        If Not handlers Is Nothing Then
            ' Closing a socket can complete its pending receive on another thread, which may
            ' remove it from handlers; looping over a copy keeps the dictionary from changing
            ' under the enumeration.
            For Each state As StateObject In New List(Of StateObject)(handlers.Values)
                Try
                    state.workSocket.Close()
                Catch ex As Exception
                End Try
            Next
            handlers.Clear()
        End If
        lblStatus.Text = "Stopped"
    End Sub

    ''' <summary>
    ''' Advertising is renewed only if it was running, since the port may have changed.
    ''' </summary>
    Private Sub restartServer()
        startServer()
        If Not bonjour Is Nothing Then startBonjour()
    End Sub

    Private Sub mainRestartServer()
        Try
            ' Queued on the UI thread without waiting; called from I/O threads in dataArrival. A
            ' failure, such as the form being gone, is discarded.
            Me.BeginInvoke(New PassThroughRestartServerDelegate(AddressOf restartServer))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub connectionRequest(ByVal ar As IAsyncResult)
        Try
            Dim master As Socket = CType(ar.AsyncState, Socket)
            Dim handler As Socket = master.EndAccept(ar)
            ' The next accept is posted at once, so another client can connect while this one is
            ' being set up.
            master.BeginAccept(AddressOf connectionRequest, master)

            Dim state As New StateObject
            state.workSocket = handler
            handler.NoDelay = True
            ' Accept callbacks run on pool threads, hence the lock.
            SyncLock handlers
                handlers.Add(state.socketID, state)
            End SyncLock
            clientIP = CType(handler.RemoteEndPoint, IPEndPoint).Address.ToString()
            ' Each read is at most 16 bytes; dataArrival reassembles commands in the StateObject's
            ' string buffer.
            handler.BeginReceive(state.buffer, 0, 16, SocketFlags.None, AddressOf dataArrival, state)
        Catch ex As ObjectDisposedException
            'the server was stopped
        Catch ex As Exception
            showConnectionError("connectionRequest:" + ex.Message)
        End Try
    End Sub

    Private Sub mainClientDisconnected()
        Try
            Me.BeginInvoke(New PassThroughClientDisconnectedDelegate(AddressOf clientDisconnected))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub clientDisconnected()
        ' Tablet state is cleaned up for every disconnect; everything after the count check
        ' happens only when no connection is left.
        tabletCleanup()
        If handlers.Count > 0 Then Return
        ' The last client left: nothing is watched or polled for it any more.
        allowClientControl = False
        appPollingTimer.Stop()
        mainApplicationPollingTimer.Stop()
        stopClipboardMonitoring()
        mediaInterface.stopPolling()
        presentationModeEnabled = False
        ' presentationModeEnabled is now False, so the next tick stops slide polling if it was
        ' running.
        PresentationTimer.Start()
    End Sub

    ''' <summary>
    ''' Runs a command on the UI thread, for the connection it came in on.
    ''' </summary>
    Public Sub processCommand(ByVal command As String, Optional ByVal state As StateObject = Nothing)
        ' The lambda sets the UI thread's currentStateObject to the connection the command came
        ' from, so any reply it sends goes back there. With no state, as for datagrams, the
        ' previous value is kept.
        Dim run As New PassThroughProcessCommandDelegate(Sub(text As String)
                                                             If Not state Is Nothing Then currentStateObject = state
                                                             executeCommand(text)
                                                         End Sub)
        ' Already on the UI thread, the command runs directly; Invoke from here would not be
        ' needed.
        If Not Me.InvokeRequired Then
            run(command)
            Return
        End If
        Try
            ' Invoke waits for the command. If the form is disposed or has no handle, the command
            ' is dropped.
            Me.Invoke(run, New Object() {command})
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Sub executeCommand(ByVal command As String)
        ' A datagram carries its end marker.
        command = command.Replace(EOFChar, "")
        Dim fields() As String = Split(command, EORChar)
        Dim field = Function(index As Integer) If(index < fields.Length, fields(index), "")

        ' CONNECT and QUIT are handled before the control check, so they work from any connection
        ' or datagram, logged in or not.
        Select Case fields(0)
            Case "CONNECT"
                ' The device ID is stored before the password is checked, whatever the outcome.
                powerpointInterface.setDeviceID(CInt(Val(field(3))))
                connectRequestForPassword(field(1), CLng(Val(field(2))))
                Return
            Case "QUIT"
                quitProgram()
                Return
        End Select
        If Not allowClientControl Then Return

        Select Case fields(0)
            Case "MOVE"
                processMove(scaleMove(Val(field(1)), My.Settings.PointerSpeed, My.Settings.PointerAcceleration), _
                            scaleMove(Val(field(2)), My.Settings.PointerSpeed, My.Settings.PointerAcceleration), 0, False)
            Case "AIRMOVE"
                processMove(scaleMove(Val(field(1)), My.Settings.PointerSpeedAirX, My.Settings.PointerAccelerationAir), _
                            scaleMove(Val(field(2)), My.Settings.PointerSpeedAirY, My.Settings.PointerAccelerationAir), 0, False)
            Case "SCROLL"
                ' Scroll amounts are multiplied by the scroll speed with no rounding and no
                ' acceleration.
                processMove(Val(field(1)) * My.Settings.ScrollXSpeed, Val(field(2)) * My.Settings.ScrollYSpeed, SCROLL_AXES, False)
            Case "MOUSEDOWN", "MOUSEUP", "CLICK"
                processButton(fields(0), field(1))
            Case "KEY"
                sendKey(0, field(1), field(2))
            Case "GESTURE"
                performGesture(field(1))
            Case "TABLET"
                processTablet(Val(field(1)), Val(field(2)), Val(field(3)), Val(field(4)), Val(field(5)), CInt(Val(field(6))))
            Case "TABLETWORKSPACE"
                ' The fourth argument is a flag that is true only for "1".
                processTabletWorkspace(Val(field(1)), Val(field(2)), Val(field(3)), field(4) = "1")
            Case "TABLETEND"
                tabletCleanup()
            Case "OPTION"
                setOption(field(1), field(2))
                ' Restarted after every option, so a change to presentationModeEnabled takes
                ' effect on the next tick.
                PresentationTimer.Start()
            Case "PLAYPAUSE", "TRACKNEXT", "TRACKPREV", "MEDIAPLUS", "MEDIAMINUS", "MEDIAMENU", "TRACKFORWARD", "TRACKREWIND", _
                 "MEDIACUSTOMKEY1", "MEDIACUSTOMKEY2", "MEDIACUSTOMKEY3", "MEDIACUSTOMKEY4", _
                 "MEDIACUSTOMKEY5", "MEDIACUSTOMKEY6", "MEDIACUSTOMKEY7", "MEDIACUSTOMKEY8", _
                 "BROWSERHOME", "BROWSERSEARCH", "BROWSERBACK", "BROWSERNEXT", "BROWSERRELOAD", _
                 "BROWSERSTOP", "BROWSERPLUS", "BROWSERMINUS", "BROWSERBOOKMARKS", "BROWSERLOCATION"
                ' The media interface gets the command first. If it returns False, the key
                ' settings of the current program are used for that command name.
                If Not mediaInterface.processCommand(fields(0)) Then sendProgramKey(fields(0))
            Case "PRESENTATIONSWITCHSLIDE"
                powerpointInterface.switchToSlide(CInt(Val(field(1))))
            Case "PRESENTATIONSLIDEINFO"
                powerpointInterface.sendPowerpointSlideInfo(CInt(Val(field(1))))
            Case "PRESENTATIONSLIDELIST"
                powerpointInterface.sendPowerpointSlideListing()
            Case "PRESENTATIONNEXT"
                powerpointInterface.goNextPresentationSlide()
            Case "PRESENTATIONPREV"
                powerpointInterface.goPrevPresentationSlide()
            Case "APPLIST"
                applicationManager.sendApplicationList(My.Settings.UseApplicationDir)
            Case "RUNPROGRAM"
                applicationManager.runProgram(field(1), True)
            Case "CLIPBOARD"
                ' Empty text leaves the clipboard as it is.
                If field(1) <> "" Then Clipboard.SetText(field(1))
                applicationManager.prePollClipboard()
        End Select
    End Sub

    ''' <summary>
    ''' Stops listening and ends the program; the connections close with it. (A connection closed
    ''' here would fail the read that its QUIT came in on.)
    ''' </summary>
    Private Sub quitProgram()
        ' The connections are not closed here; they end with the process.
        If Not listener Is Nothing Then listener.Close()
        If Not UDPlistener Is Nothing Then UDPlistener.Close()
        stopBonjour()
        NotifyIcon1.Visible = False
        Application.Exit()
    End Sub

    Private Sub checkAppActivity()
        ' A refresh is requested before the foreground check.
        applicationManager.requestRefresh()
        applicationManager.checkForegroundApplication()
    End Sub

    Private Sub startApplicationPolling()
        ' The foreground program is checked every 500 ms and the clipboard every 1000 ms; the
        ' clipboard check also needs clipboardSyncOn.
        appPollingTimer.Interval = 500
        appPollingTimer.Start()
        mainApplicationPollingTimer.Interval = 1000
        mainApplicationPollingTimer.Start()
        startClipboardMonitoring()
    End Sub

    Private Sub startMediaPolling()
        mediaInterface.startPolling()
    End Sub

    Private Sub appPollingTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles appPollingTimer.Tick
        applicationManager.checkForegroundApplication()
    End Sub

    Private Sub mainApplicationPollingTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mainApplicationPollingTimer.Tick
        If clipboardSyncOn Then applicationManager.checkClipboard()
    End Sub

    Private Sub applicationManager_gotClipboardChange(ByVal text As String) Handles applicationManager.gotClipboardChange
        ' Goes to the connection held by currentStateObject on the thread that raises the event.
        sendDataToClient("CLIPBOARD" & EORChar & text)
    End Sub

    Private Sub mainSendAppIconForPath(ByVal appList As List(Of HashMap))
        Try
            ' Invoke runs the icon send on the UI thread and waits; any failure is discarded.
            Me.Invoke(New PassThroughSendIconDelegate(AddressOf SendAppIconForPath), New Object() {appList})
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mainSendFileToClient(ByVal byteData() As Byte, ByVal filename As String)
        Try
            ' Same as above for files, so the file goes to the UI thread's current connection.
            Me.Invoke(New Action(Of Byte(), String)(AddressOf sendFileToClient), New Object() {byteData, filename})
        Catch ex As Exception
        End Try
    End Sub

    Private Sub initHotkeys()
        Dim functionKeys As HashMap = getSettingsForKey("FunctionKeys")
        Dim output As String = ""
        ' Builds "name, EOUChar, KEY" entries joined by EOGChar, with keys upper-cased. Entries f1
        ' "Play" and f2 "Stop" give "Play", EOUChar, "F1", EOGChar, "Stop", EOUChar, "F2", in the
        ' HashMap's enumeration order.
        For Each entry As DictionaryEntry In functionKeys
            Dim hotkey As HashMap = CType(entry.Value, HashMap)
            If output.Length > 0 Then output &= EOGChar
            output &= hotkey("Name") & EOUChar & CStr(entry.Key).ToUpper()
        Next
        sendDataToClient("HOTKEYS" & EORChar & output)
    End Sub

    ''' <summary>
    ''' The settings of the current program: its entry in ProgramKeys, else its active entry in
    ''' ProgramKeysManaged, else Nothing.
    ''' </summary>
    Private Function getProgramSettings(ByVal appName As String) As HashMap
        Dim programs As HashMap = getSettingsForKey("ProgramKeys")
        If programs.ContainsKey(appName) Then Return CType(programs(appName), HashMap)
        programs = getSettingsForKey("ProgramKeysManaged")
        ' A managed entry counts only while its Active value converts to True.
        If programs.ContainsKey(appName) AndAlso CBool(CType(programs(appName), HashMap)("Active")) Then Return CType(programs(appName), HashMap)
        Return Nothing
    End Function

    Private Sub sendProgramKey(ByVal commandName As String)
        Dim settings As HashMap = getProgramSettings(currentAppName)
        If settings Is Nothing Then Return
        ' A missing or empty setting sends nothing, since CStr of Nothing compares equal to "".
        If CStr(settings(commandName)) <> "" Then processKeyString(CStr(settings(commandName)))
    End Sub

    Private Sub notifyAppChange(ByVal appName As String, ByVal appDescription As String, ByVal pID As String, ByVal appPath As String)
        currentAppName = appName
        currentAppDescription = appDescription
        currentAppPath = appPath
        mediaInterface.checkForMediaApplication(appName)

        Dim classType As classTypeID = classTypeID.OTHER_CLASS_ID
        Dim customKeyNames As String = ""
        Dim settings As HashMap = getProgramSettings(appName)
        If Not settings Is Nothing Then
            ' MEDIA always sends 8 names joined by 7 EOUChar separators, keeping empty names, so
            ' names 1 and 3 set with 2 unset give "A", separator, "", separator, "C" and so on.
            If settings("TYPE") = "MEDIA" Then
                classType = classTypeID.MEDIA_CLASS_ID
                ' Every custom key keeps its place, so the client knows which MEDIACUSTOMKEY to send.
                For i As Integer = 1 To 8
                    If i > 1 Then customKeyNames &= EOUChar
                    customKeyNames &= CStr(settings("MEDIACUSTOMKEYNAME" & i))
                Next
            ElseIf settings("TYPE") = "WEB" Then
                classType = classTypeID.WEB_CLASS_ID
            End If
        End If
        ' Fields after APPCHANGE: name, description, class number and custom key names, which are
        ' "" for any type other than MEDIA.
        sendDataToClient("APPCHANGE" & EORChar & appName & EORChar & appDescription & EORChar & CInt(classType) & EORChar & customKeyNames)

        showApplicationNotification(If(appDescription <> "", appDescription, appName), appPath)
        closeNotificationTimer.Interval = 3000
        ' Stop then Start restarts the countdown, so each change gets the full 3 seconds.
        closeNotificationTimer.Stop()
        closeNotificationTimer.Start()
    End Sub

    Private Sub closeNotificationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeNotificationTimer.Tick
        closeNotificationTimer.Stop()
        hideApplicationNotification()
    End Sub

    Private Sub PresentationTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PresentationTimer.Tick
        ' Starts or stops the slide show polling after presentation mode was turned on or off.
        PresentationTimer.Stop()
        ' Acts only when the two differ, then records the new state, so repeated ticks do not
        ' start or stop polling twice.
        If presentationModeEnabled And Not presentationPolling Then
            powerpointInterface.startPolling()
        ElseIf presentationPolling And Not presentationModeEnabled Then
            powerpointInterface.stopPolling()
        End If
        presentationPolling = presentationModeEnabled
    End Sub

    ''' <summary>
    ''' Both interfaces share this handler; their messages reach the client through the UI thread.
    ''' </summary>
    Private Sub mediaInterface_SendData(ByVal command As String) Handles mediaInterface.SendData, powerpointInterface.SendData
        Try
            mainSendDataToClient(command)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mediaInterface_sendFileToClient(ByVal byteData() As Byte, ByVal filename As String) Handles mediaInterface.sendFileToClient, powerpointInterface.sendFileToClient
        mainSendFileToClient(byteData, filename)
    End Sub

    Private Sub powerpointInterface_SendKey(ByVal keyString As String, ByVal flags As String) Handles powerpointInterface.SendKey
        ' Keys from the presentation interface take the same path as a client KEY, with key code
        ' 0.
        sendKey(0, keyString, flags)
    End Sub
#End Region

#Region "pointer and keys"
    ''' <summary>
    ''' The client's distance grows with the speed set in the window (5 keeps it as sent) and, for a
    ''' fast move, with the acceleration.
    ''' </summary>
    Private Function scaleMove(ByVal delta As Single, ByVal speed As Integer, ByVal acceleration As Integer) As Single
        ' Speed 5 keeps the delta: a delta of 3 at speed 5 gives 3. A delta of 10 at speed 5 with
        ' acceleration 5 gives 10 × 1.5 = 15. Math.Round rounds halves to even, so 2.5 becomes 2.
        Dim distance As Single = delta * speed / 5
        If Math.Abs(delta) > FAST_MOVE Then distance = distance * (1 + acceleration / 10)
        Return CSng(Math.Round(distance))
    End Function

    ''' <summary>
    ''' Moves the pointer by x and y (to x and y when absolute). With z set, x and y are the
    ''' horizontal and vertical wheel instead.
    ''' </summary>
    Private Sub processMove(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal absolute As Boolean)
        If z <> 0 Then
            ' Both wheels can fire from one call: y drives the vertical wheel and x the horizontal
            ' one.
            If y <> 0 Then postMouseEventRaw(Win32.MOUSEEVENTF_WHEEL, 0, 0, y)
            If x <> 0 Then postMouseEventRaw(Win32.MOUSEEVENTF_HWHEEL, 0, 0, x)
        ElseIf absolute Then
            postMouseEventRaw(Win32.MOUSEEVENTF_MOVE Or Win32.MOUSEEVENTF_ABSOLUTE, x, y, 0)
        Else
            postMouseEventRaw(Win32.MOUSEEVENTF_MOVE, x, y, 0)
        End If
    End Sub

    Private Sub processButton(ByVal action As String, ByVal button As String)
        Dim downFlag, upFlag As Integer
        ' Unknown button names are ignored. The middle button works only while
        ' EnableMiddleMouseButton is set.
        Select Case button
            Case "LEFT"
                downFlag = Win32.MOUSEEVENTF_LEFTDOWN : upFlag = Win32.MOUSEEVENTF_LEFTUP
            Case "RIGHT"
                downFlag = Win32.MOUSEEVENTF_RIGHTDOWN : upFlag = Win32.MOUSEEVENTF_RIGHTUP
            Case "MIDDLE"
                If Not My.Settings.EnableMiddleMouseButton Then Return
                downFlag = Win32.MOUSEEVENTF_MIDDLEDOWN : upFlag = Win32.MOUSEEVENTF_MIDDLEUP
            Case Else
                Return
        End Select
        If action = "MOUSEDOWN" Then
            ' postMouseEvent first releases any click still waiting, so a new press never overlaps
            ' an earlier click.
            postMouseEvent(downFlag, "")
        ElseIf action = "MOUSEUP" Then
            postMouseEvent(upFlag, "")
        Else
            ' A click is the press now and the release when clickDelayTimer ticks.
            postMouseEvent(downFlag, "")
            ' Only one release can wait. A second CLICK releases the first click's button before
            ' pressing, then replaces the pending flag.
            pendingClickUp = upFlag
            clickDelayTimer.Interval = 50
            clickDelayTimer.Start()
        End If
    End Sub

    Private Sub clickDelayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles clickDelayTimer.Tick
        releasePendingClick()
    End Sub

    Private Sub releasePendingClick()
        ' The timer is stopped before releasing, so a later tick cannot release the same button
        ' twice.
        clickDelayTimer.Stop()
        If pendingClickUp <> 0 Then postMouseEventRaw(pendingClickUp, "")
        pendingClickUp = 0
    End Sub

    ''' <summary>
    ''' Posts a button or move event after releasing a click that is still waiting for its release.
    ''' </summary>
    Private Sub postMouseEvent(ByVal flags As Integer, ByVal keyModifiers As String)
        releasePendingClick()
        postMouseEventRaw(flags, keyModifiers)
    End Sub

    Private Sub postMouseEventRaw(ByVal flags As Integer, ByVal keyModifiers As String)
        moveMouseService(flags, 0, 0, 0, keyModifiers)
    End Sub

    Private Sub postMouseEventRaw(ByVal flags As Integer, ByVal x As Single, ByVal y As Single, ByVal z As Single)
        moveMouseService(flags, x, y, z)
    End Sub

    Public Sub sendKey(ByVal keyCode As Integer, ByVal key As String, ByVal modifiers As String)
        ' When no key text is given, the key comes from the key code; the NonUSKeyboard setting is
        ' read at each key press.
        If key = "" And keyCode <> 0 Then key = ChrW(keyCode)
        keyPressService(key, modifiers, My.Settings.NonUSKeyboard)
    End Sub

    Private Sub processKeyString(ByVal keyString As String)
        Dim code As String = ""
        ' stringIsCode decides whether the setting is a script, whose code it returns, or a key
        ' sequence.
        If stringIsCode(keyString, code) Then
            runScript(code)
        Else
            KeyboardController.sendFormattedKeys(keyString)
        End If
    End Sub
#End Region

#Region "settings window"
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        applySettings()
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        applySettings()
        Me.Hide()
    End Sub

    Private Sub applySettings()
        Dim oldPort As Integer = My.Settings.ServerPort
        Dim oldIP As String = My.Settings.UseIP
        Dim oldPass As String = My.Settings.Pass
        ' Val reads leading digits, so "abc" gives 0, which getServerPort turns into the default
        ' port, and "9099x" gives 9099.
        My.Settings.ServerPort = CInt(Val(txtPort.Text))
        My.Settings.Pass = txtPass.Text
        ' "0" stands for all addresses, used when the box is ticked or no address is chosen.
        My.Settings.UseIP = If(chkIPAll.Checked Or cmbIP.Text = "", "0", cmbIP.Text)
        My.Settings.PointerSpeed = trackPointerSpeedTouch.Value
        My.Settings.PointerAcceleration = trackAccelerationTouch.Value
        My.Settings.PointerSpeedAirX = trackPointerSpeedAirX.Value
        My.Settings.PointerSpeedAirY = trackPointerSpeedAirY.Value
        My.Settings.PointerAccelerationAir = trackAccelerationAir.Value
        My.Settings.ScrollXSpeed = trackScrollXSpeed.Value
        My.Settings.ScrollYSpeed = trackScrollYSpeed.Value
        My.Settings.UseApplicationDir = If(radioUseApplicationsFromDir.Checked, txtApplicationDir.Text, "")
        My.Settings.Save()
        ' Only port, address or password changes restart the server and drop the connections. The
        ' other values are read from settings at each command, so they apply at once.
        If oldPort <> My.Settings.ServerPort Or oldIP <> My.Settings.UseIP Or oldPass <> My.Settings.Pass Then restartServer()
    End Sub

    Private Sub restoreWindow()
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.BringToFront()
        Me.Activate()
    End Sub

    Private Sub mnuName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuName.Click
        restoreWindow()
    End Sub

    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click, ExitToolStripMenuItem.Click
        ' The connections are closed here, unlike QUIT from a client, before the service ends and
        ' the program exits.
        stopServer()
        exitService()
        quitProgram()
    End Sub

    Private Sub ResetSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetSettingsToolStripMenuItem.Click
        If MsgBox("Are you sure you want to reset all settings to their defaults?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            setAllSettings(True)
            My.Settings.Save()
            fillSettings()
            ' startServer first closes every connection, then binds with the default settings.
            startServer()
            If My.Settings.BonjourEnabled Then startBonjour() Else stopBonjour()
        End If
    End Sub

    Private Sub mnuBonjour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBonjour.Click
        mnuBonjour.Checked = Not mnuBonjour.Checked
        My.Settings.BonjourEnabled = mnuBonjour.Checked
        My.Settings.Save()
        If mnuBonjour.Checked Then startBonjour() Else stopBonjour()
    End Sub

    ''' <summary>
    ''' Advertises the server on the local network by multicast DNS, with this machine's name and the
    ''' server's port.
    ''' </summary>
    Private Sub startBonjour()
        ' Any earlier advertiser is removed first, so only one is running. localPort must already
        ' be set by startServer.
        stopBonjour()
        Try
            bonjourProfile = New Makaretu.Dns.ServiceProfile(Environment.MachineName, "_tallator._tcp", CUShort(localPort))
            bonjour = New Makaretu.Dns.ServiceDiscovery()
            bonjour.Advertise(bonjourProfile)
            bonjour.Announce(bonjourProfile)
        Catch ex As Exception
            showConnectionError("Bonjour: " & ex.Message)
        End Try
    End Sub

    Private Sub stopBonjour()
        ' Nothing means nothing is being advertised. Errors while withdrawing are discarded, and
        ' the field is cleared either way.
        If bonjour Is Nothing Then Return
        Try
            bonjour.Unadvertise(bonjourProfile)
            bonjour.Dispose()
        Catch ex As Exception
        End Try
        bonjour = Nothing
    End Sub

    Private Sub mnuNonUSKeyboard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNonUSKeyboard.CheckedChanged
        My.Settings.NonUSKeyboard = mnuNonUSKeyboard.Checked
        My.Settings.Save()
    End Sub

    Private Sub lblVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVersion.Click
        ' Both counts are taken at the moment of the click, and each click shows or hides them.
        lblConnectionCount.Text = CStr(handlers.Count)
        Label2.Text = CStr(getServiceConnectionCount())
        lblConnectionCount.Visible = Not lblConnectionCount.Visible
        Label2.Visible = lblConnectionCount.Visible
    End Sub

    Private Sub updateUACStatus()
        Dim showUAC As Boolean = OSisNotXP()
        lblUACLabel.Visible = showUAC
        lblUACStatus.Visible = showUAC
        mnuStartStopService.Visible = showUAC
        ' The label is filled whether or not it is visible.
        lblUACStatus.Text = If(isDesktopWatcherRunning(), "Enabled", "Disabled")
    End Sub

    Private Sub cmdShowHotkeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowHotkeys.Click
        frmHotKeys.ShowDialog()
        ' Setting the default form instance to Nothing makes the next use create a fresh form.
        frmHotKeys = Nothing
    End Sub

    Private Sub cmdShowMediaKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowMediaKeys.Click
        ' The dialog gets the current program, so it edits that program's keys.
        frmMediaKeys.newProgramKey(currentAppName, currentAppDescription, currentAppPath)
        frmMediaKeys.ShowDialog()
        frmMediaKeys = Nothing
    End Sub

    Private Sub cmdShowWebKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowWebKeys.Click
        frmWebKeys.newProgramKey(currentAppName, currentAppDescription, currentAppPath)
        frmWebKeys.ShowDialog()
        frmWebKeys = Nothing
    End Sub

    ''' <summary>
    ''' Asks the update server for the newest version and offers its download page. A version the
    ''' user declined is kept in SkipUpdate and not offered again.
    ''' </summary>
    Public Sub checkForUpdate()
        ' The answer is split into non-empty lines: the first is the newest version and the second
        ' the download page.
        Dim answer() As String = HTTPSend(REMOTES_SERVER_URL, "MOD=CHECK_SERVER_VERSION&OSTypeID=1").Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim newest As Version = Nothing
        If answer.Length = 0 OrElse Not Version.TryParse(answer(0).Trim(), newest) Then
            MsgBox("Unable to check for updates right now, please try again later")
        ElseIf newest > My.Application.Info.Version And newest.ToString() <> My.Settings.SkipUpdate Then
            If MsgBox("Version " & newest.ToString() & " is available. Would you like to download it now?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    Process.Start(If(answer.Length > 1, answer(1).Trim(), ""))
                Catch ex As Exception
                    MsgBox("Please download the new version from " & If(answer.Length > 1, answer(1).Trim(), ""))
                End Try
            Else
                My.Settings.SkipUpdate = newest.ToString()
                My.Settings.Save()
            End If
        Else
            ' Also shown when the newest version is the one the user skipped.
            MsgBox("Your server is up to date")
        End If
    End Sub
#End Region


End Class
