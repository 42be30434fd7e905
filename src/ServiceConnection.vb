Imports System.Windows.Forms
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Management
Imports System.ServiceProcess

Module ServiceConnection

    Private helperListener As Socket
    Private helperHandlers As New List(Of StateObject)
    Private remoteUIServerConnected As Boolean
    Private remoteUIClient As Socket
    Private Const HELPER_SERVER_PORT As Integer = 9999

    Public killedSystemServerInstance As Boolean = False
    Public serviceSocketHandler As Socket
    Public serviceSecureSocketHandler As Socket

    Public Function isSystemAccount() As Boolean
        ' Uppercasing makes the comparison case-insensitive. A process running as LocalSystem
        ' reports the user name SYSTEM.
        Return (Environment.UserName.ToUpper() = "SYSTEM")
    End Function

    Public Sub initServiceServer()

        startHelperServer()

        If isSystemAccount() Then
            'Windows XP - cant seem to run startuiserver.bat as a background process when a user logs into windows
            'forced to run as a foreground proecess via the startup icon
        Else
            'run process as admin, if a handler is not present
            If Not remoteUIServerConnected Then
                Dim adminExeRunning As Boolean = False
                Dim exePath = AppDomain.CurrentDomain.BaseDirectory + "UIHelperDesktop.exe"
                If Not IO.File.Exists(exePath) Then
                    exePath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\TallaTor\TallaTor\" + "UIHelperDesktop.exe"
                End If
                If (IO.File.Exists(exePath)) Then
                    exePath = getFullPath(exePath)
                    Dim processName As String = GetFileNameFromPath(exePath)
                    Dim processFound As Boolean = False
                    Dim i As Integer = 0
                    processName = GetFileNameFromPath(exePath, True)
                    ' GetProcessesByName matches process names without the .exe extension.
                    Dim Processes() = Process.GetProcessesByName(Trim(processName))
                    If Processes.Length > 0 Then
                        For i = 0 To Processes.Length - 1
                            ' Only an instance with a main window counts as running. A windowless
                            ' instance does not stop another one from being started.
                            If (Processes(i).MainWindowHandle <> 0) Then
                                adminExeRunning = True
                                processFound = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not processFound Then
                        Try
                            ' A start failure is swallowed. The helper is then simply absent, and
                            ' sends return False until some helper connects to port 9999.
                            Dim Proc As Process = Process.Start(exePath)
                            adminExeRunning = True
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End If

    End Sub

    Public Sub connectToService()

        ' A connected socket is disconnected and the old socket closed, and the pause lets the old
        ' connection close before a new socket is created.
        If Not remoteUIClient Is Nothing Then
            If remoteUIClient.Connected Then remoteUIClient.Disconnect(True)
            remoteUIClient.Close()
            Thread.Sleep(5000)
            remoteUIClient = Nothing
        End If

        Dim serverIP As IPAddress = IPAddress.Parse("127.0.0.1")
        Dim serverPort As Integer = 8917

        Dim remoteEP As System.Net.EndPoint = New IPEndPoint(serverIP, serverPort)
        remoteUIClient = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
        ' The connect completes asynchronously. Failures are only written to the console in
        ' ConnectCallback.
        remoteUIClient.BeginConnect(remoteEP, New AsyncCallback(AddressOf ConnectCallback), remoteUIClient)
    End Sub
    Public Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            Dim client As Socket = CType(ar.AsyncState, Socket)
            client.EndConnect(ar)
            Console.WriteLine("Socket connected to {0}", client.RemoteEndPoint.ToString())
        Catch excClient As Exception
            Console.WriteLine(excClient.ToString())
        End Try
    End Sub
    Public Sub Send(ByVal client As Socket, ByVal data As String)
        Dim byteData As Byte() = Encoding.UTF8.GetBytes(data)
        client.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, New AsyncCallback(AddressOf SendCallback), client)
    End Sub
    Public Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            Dim client As Socket = CType(ar.AsyncState, Socket)
            Dim bytesSent As Integer = client.EndSend(ar)
        Catch excSendCallback As Exception
            Console.WriteLine(excSendCallback.ToString())
        End Try
    End Sub
    Public Sub Receive(ByVal client As Socket)
        Try
            Dim state As New StateObject
            state.workSocket = client
            ' At most 16 bytes are requested per read.
            client.BeginReceive(state.buffer, 0, 16, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), state)
        Catch excReceive As Exception
            Console.WriteLine(excReceive.ToString())
        End Try
    End Sub
    Public Sub ReceiveCallback(ByVal ar As IAsyncResult)

    End Sub
    Private Sub startHelperServer()
        Try
            'new listener   
            helperListener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            'set the time-wait to 0.  This will make the socket close immediately after calling close.
            'if this option where not specified, then the socket would remain in a TIME_WAIT status for 
            '2 minutes after close was called; thus causing an addresss already in use exception when restarting the app.
            'NOTE!!! If close is called while data is being recieved then a connection reset could occurr.  In this app
            'there is no risk of data loss because we are only recv data.
            Dim lingerSetting As New LingerOption(False, 0)
            helperListener.SetSocketOption(SocketOptionLevel.Socket, _
                SocketOptionName.Linger, lingerSetting)

            'allow the address to be reused
            helperListener.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)

            'turn of nagle
            helperListener.NoDelay = True
            helperListener.Ttl = 32

            'bind the socket to the loopback interface on the helper port
            Dim bindEndPoint As System.Net.EndPoint = New System.Net.IPEndPoint(IPAddress.Loopback, HELPER_SERVER_PORT)

            ' Binding to loopback only means the helper must run on this machine.
            helperListener.Bind(bindEndPoint)
            helperListener.Listen(10)
            ' Any failure here, such as port 9999 already in use, is swallowed and the socket
            ' closed. No helper can then connect, and sendToRemoteUI returns False.
            helperListener.BeginAccept(AddressOf helperConnectionRequest, helperListener)

        Catch excHS As Exception
            helperListener.Close()
        End Try

    End Sub
    'a connection has been made, so setup the callback function to handle 
    'incoming data.
    Private Sub helperConnectionRequest(ByVal ar As IAsyncResult)
        Try
            'complete the connection
            Dim master As Socket
            master = CType(ar.AsyncState, Socket)
            Dim handler As Socket = master.EndAccept(ar)
            Dim remoteIpEndpoint As IPEndPoint = handler.RemoteEndPoint

            'start listening for more clients on the master socket.  
            'This sis is done before any other processing to keep the master
            'queue as empty as possible.
            master.BeginAccept(AddressOf helperConnectionRequest, master)

            Dim remoteAddress As String = remoteIpEndpoint.Address.ToString()

            'store state information.
            Dim helperState As New StateObject()
            helperState.workSocket = handler

            'wait for names to be sent
            handler.BeginReceive(helperState.buffer, 0, 16, SocketFlags.None, _
                                                              AddressOf helperDataArrival, helperState)

            'turn of nagle
            handler.NoDelay = True

            'add the connection to the list
            SyncLock helperHandlers
                helperHandlers.Add(helperState)
            End SyncLock

        Catch excUniq As ObjectDisposedException
            'Server was closed

        Catch excHCR As Exception
            'ignore
        End Try


    End Sub
    Public Sub helperDataArrival(ByVal ar As IAsyncResult)

        Dim msgs As String = String.Empty

        Dim state As StateObject = ar.AsyncState
        Dim handler As Socket = state.workSocket
        If handler.Connected Then
            Try
                Dim bytesRead As Integer = handler.EndReceive(ar)
                If bytesRead > 0 Then
                    ' Whatever the helper sends is not used; reading on is how its close is seen.
                    handler.BeginReceive(state.buffer, 0, 16, SocketFlags.None, AddressOf helperDataArrival, state)
                Else
                    ' A zero-byte read means the helper closed its end, so its entry is dropped
                    ' and the socket is closed.
                    removeHandlerSocket(state.socketID)
                    handler.Close()
                    handler = Nothing
                End If
            Catch exc As Exception
                removeHandlerSocket(state.socketID)
                handler.Close()
            End Try
        End If
    End Sub
    'remove the client connection socket from the list
    Private Sub removeHandlerSocket(ByVal socketID As String)
        ' Exit For right after Remove is required: continuing a For Each over a List after
        ' changing it throws InvalidOperationException. Only the first entry with a matching
        ' socketID is removed.
        SyncLock helperHandlers
            For Each mySocket As StateObject In helperHandlers
                If mySocket.socketID = socketID Then
                    helperHandlers.Remove(mySocket)
                    Exit For
                End If
            Next
        End SyncLock
    End Sub

    Public Sub exitService()
        ' The pause gives the asynchronous send time to go out before the caller continues.
        sendToRemoteUI("END" + EOFChar)
        Thread.Sleep(2000)
    End Sub

    Public Function getServiceConnectionCount() As Integer
        Return helperHandlers.Count
    End Function

    Public Function moveMouseService(ByVal flag As Long, ByVal x As Single, ByVal y As Single, Optional ByVal z As Single = 0, Optional ByVal keyModifiers As String = "")
        ' Fields are joined by EORChar and the message ends with EOFChar. For example, flag 1, x
        ' 10, y 20 with defaults gives MOUSE_EVENT,1,10,20,0 followed by an empty modifiers field,
        ' with EORChar between fields. Single values are turned into text with the current
        ' culture, so the decimal separator follows regional settings.
        Return sendToRemoteUI("MOUSE_EVENT" & EORChar & flag & EORChar & x & EORChar & y & EORChar & z & EORChar & keyModifiers & EOFChar)

    End Function

    Public Function keyPressService(ByVal keyString As String, Optional ByVal flags As String = "", Optional ByVal nonUSKeyboard As Boolean = False)
        ' The nonUSKeyboard flag is sent as "1" or "0" in the last field.
        Return sendToRemoteUI("KEY_EVENT" & EORChar & keyString & EORChar & flags & EORChar & IIf(nonUSKeyboard, "1", "0") & EOFChar)
    End Function

    Public Function sendToRemoteUI(ByVal msg As String) As Boolean
        SyncLock helperHandlers
            If helperHandlers.Count > 0 Then
                ' The most recently accepted helper connection is the one used, because new
                ' connections are appended to the end of helperHandlers. True only means a send was
                ' started on a connected socket, not that the helper received it.
                Dim handler As Socket = helperHandlers(helperHandlers.Count - 1).workSocket
                If Not handler Is Nothing Then
                    If handler.Connected Then
                        Send(handler, msg)
                        Return True
                    End If
                End If
            End If
        End SyncLock
        Return False
    End Function


    Public Function sendToRemoteUI_PREV(ByVal msg As String) As Boolean
        If Not sendToRemoteUISecure(msg) Then
            If Not remoteUIClient Is Nothing Then
                If remoteUIClient.Connected Then
                    Send(remoteUIClient, msg)
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Public Function sendToRemoteUISecure(ByVal msg As String) As Boolean
        If Not serviceSocketHandler Is Nothing Then
            If serviceSocketHandler.Connected Then
                Send(serviceSocketHandler, msg)
                Return True
            End If
        End If
        Return False
    End Function

    Public Sub killServiceInstance_OLD()

        Dim bytes() As Byte = New [Byte](1024) {}

        ' Establish the local endpoint for the socket.
        Dim serverAddress As IPAddress = IPAddress.Parse("127.0.0.1")
        Dim localEndPoint As New IPEndPoint(serverAddress, My.Settings.ServerPort)

        ' Create a TCP/IP socket.  
        Dim sender As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        Try
            sender.Connect(localEndPoint)
        Catch exc As Exception
            MsgBox(exc.Message())
            sender.Close()
            Return
        End Try

        ' Encode the data string into a byte array.   
        Dim msg As Byte() = Encoding.UTF8.GetBytes("QUIT" + EOFChar)

        ' Send the data through the socket.   
        Try
            Dim bytesSent As Integer = sender.Send(msg)
        Catch excSendCallback As Exception
            MsgBox(excSendCallback.Message())
        End Try

        ' Receive the response from the remote device.   
        Dim bytesRec As Integer = sender.Receive(bytes)

        sender.Shutdown(SocketShutdown.Both)
        sender.Close()

    End Sub
    Public Sub killSystemServerInstance(ByVal serverIP As IPAddress)

        ' The flag is reset here. Both callbacks set it to True on success and on any failure, so
        ' it marks that the attempt has finished.
        killedSystemServerInstance = False

        Try
            ' Establish the remote endpoint for the socket.
            Dim remoteEP As System.Net.EndPoint = New IPEndPoint(serverIP, My.Settings.ServerPort)
            ' Create the socket object
            remoteUIClient = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
            ' Establish the connection
            remoteUIClient.BeginConnect(remoteEP, New AsyncCallback(AddressOf ServiceConnectCallback), remoteUIClient)
        Catch _Exception As Exception
            ' Error   
        End Try

    End Sub
    Public Sub ServiceConnectCallback(ByVal ar As IAsyncResult)
        Try
            ' Retrieve the socket from the state object
            Dim client As Socket = CType(ar.AsyncState, Socket)
            ' Complete the connection
            client.EndConnect(ar)
            'send the QUIT
            ServiceSend(client, "QUIT" & EORChar & "SYSTEM" & EOFChar)
        Catch _Exception As Exception
            ' A failed connect also sets the flag, so callers waiting on it are not left waiting
            ' when no server is listening.
            killedSystemServerInstance = True
        End Try
    End Sub
    Public Sub ServiceSend(ByVal client As Socket, ByVal data As String)
        ' Convert the string data to byte data using UTF-8 encoding.
        Dim byteData As Byte() = Encoding.UTF8.GetBytes(data)
        Try
            ' Begin sending the data to the remote device.
            client.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, New AsyncCallback(AddressOf ServiceSendCallback), client)
        Catch _Exception As Exception
            killedSystemServerInstance = True
        End Try
    End Sub
    Public Sub ServiceSendCallback(ByVal ar As IAsyncResult)
        Try
            ' Retrieve the socket from the state object
            Dim client As Socket = CType(ar.AsyncState, Socket)
            ' Complete sending the data to the remote device.
            Dim bytesSent As Integer = client.EndSend(ar)
            ' Signal that all bytes have been sent.
            client.Disconnect(True)
            client.Close()
            killedSystemServerInstance = True
        Catch exSendCallback As Exception
            killedSystemServerInstance = True
        End Try
    End Sub
    Public Sub Receive_UNUSED(ByVal client As Socket)
        Try
            ' Create the state object.
            Dim state As New StateObject
            state.workSocket = client

            ' Begin receiving the data from the remote device.
            client.BeginReceive(state.buffer, 0, 16, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), state)
        Catch excReceive As Exception
            Console.WriteLine(excReceive.ToString())
        End Try
    End Sub
    Public Sub ReceiveCallback2(ByVal ar As IAsyncResult)

    End Sub

    Public Function isDesktopWatcherRunning() As Boolean
        ' Both the application process and the Windows service must be running for this to be
        ' True.
        Return isDesktopWatcherApplicationRunning() And isDesktopWatcherServiceRunning()
    End Function
    Public Function isDesktopWatcherApplicationRunning() As Boolean
        Dim Processes() = Process.GetProcessesByName("Desktop Watcher")
        If Processes.Length > 0 Then
            For i As Integer = 0 To Processes.Length - 1
                Return True
            Next
        End If
        ' The .vshost name matches the application when it runs under the Visual Studio hosting
        ' process.
        Processes = Process.GetProcessesByName("Desktop Watcher.vshost")
        If Processes.Length > 0 Then
            For i As Integer = 0 To Processes.Length - 1
                Return True
            Next
        End If
        Return False
    End Function
    Public Function isDesktopWatcherServiceRunning() As Boolean
        Try
            ' Any exception, for example when the service is not installed, is reported as not
            ' running.
            Dim sc = New ServiceController("DesktopWatcherHelperService")
            If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub enableDesktopWatcher()
        Dim fileToLaunch As String = AppDomain.CurrentDomain.BaseDirectory + "Desktop Watcher.exe"
        ' Dir returns an empty string when the file does not exist, which triggers the fallback to
        ' the Program Files install folder.
        If Dir(fileToLaunch) = "" Then
            fileToLaunch = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\TallaTor\TallaTor\" + "Desktop Watcher.exe"
        End If
        If Not Dir(fileToLaunch) = "" Then
            Try
                Dim myProcess As Process = Process.Start(fileToLaunch)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub killAndUninstallDesktopWatcher()

        ' Rnd is in the range 0 to just under 1, so the suffix runs from 0 to 100. For example,
        ' Rnd 0.423 gives 42.3, which rounds up to 43, giving MMS_43.
        Dim fileName As String = Environment.GetEnvironmentVariable("systemroot") & "\temp\MMS_" & CInt(Math.Ceiling(Rnd() * 100))

        'This is run as system so try and remove the app now
        If Not Dir(fileName) = "" Then
            ' If the old marker file cannot be deleted, nothing is written and the request is left
            ' for a later call.
            Try
                System.IO.File.Delete(fileName)
            Catch ex As Exception
                'dont need to do anything here.  just retry later
                Return
            End Try
        End If

        ' This is also reached right after a successful delete, so the marker is always rewritten
        ' with fresh "Uninstall" content.
        If Dir(fileName) = "" Then
            Try
                Dim sw As System.IO.StreamWriter
                sw = New System.IO.StreamWriter(fileName)
                sw.Write("Uninstall")
                sw.Close()
            Catch ex As Exception
                MsgBox("Unable to uninstall service, please stop in manually")
                Return
            End Try
        End If
    End Sub

    Public Sub killDesktopWatcher()
        Dim Processes() = Process.GetProcessesByName("Desktop Watcher")
        If Processes.Length > 0 Then
            ' Only the first matching process is acted on, because the loop exits after one pass.
            For i As Integer = 0 To Processes.Length - 1
                Processes(i).CloseMainWindow()
                Processes(i).Kill()
                Processes(i).Close()
                Exit For
            Next
        End If
    End Sub

    Public Function hasSystemProcess(ByVal process As String) As String
        Return True
    End Function

End Module
