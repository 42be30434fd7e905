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
    Dim localPort As Long

    Dim handlers As Dictionary(Of String, StateObject)

    Dim UDPlistener As Socket
    Dim clientEndpoint As EndPoint
    Dim clientIP As String
    Dim MACAddress As String
    Dim allowedIPs As HashMap
    Dim serverPass As String

    Dim currentAppName As String
    Dim currentStateObject As StateObject

    Private allowClientControl As Boolean
    Private presentationModeEnabled As Boolean


#End Region

    Private Sub startUDPServer()
        Try
            UDPlistener = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

            UDPlistener.Bind(New IPEndPoint(IPAddress.Any, localPort + 1))

            StartUDPReceive()

        Catch ex As Exception
        End Try

    End Sub

    'Modified from: http://msdn.microsoft.com/en-us/library/5w7b7x5f(v=vs.80).aspx
    Private Sub StartUDPReceive()
        Try
            Dim Buffer As [Byte]()
            Dim receiveEndpoint As EndPoint = New IPEndPoint(IPAddress.Any, 0)

            ReDim Buffer(1024)

            UDPlistener.BeginReceiveFrom(Buffer, 0, Buffer.Length, SocketFlags.None, receiveEndpoint, AddressOf UDPDataReceived, Buffer)

        Catch ex As Exception
        End Try
    End Sub

    'Modified from: http://msdn.microsoft.com/en-us/library/5w7b7x5f(v=vs.80).aspx
    Private Sub UDPDataReceived(ByVal ar As IAsyncResult)

        Try
            ' Variable for endpoint data
            Dim senderEndpoint As EndPoint
            Dim remoteEP As IPEndPoint = New IPEndPoint(IPAddress.Any, 0)
            senderEndpoint = remoteEP

            UDPlistener.EndReceiveFrom(ar, senderEndpoint)

            Dim Buffer As [Byte]() = DirectCast(ar.AsyncState, [Byte]())

            Dim receivedData As String = Encoding.ASCII.GetString(Buffer, 0, Buffer.Length)

            If strLeft(receivedData, 7) = "PINGUDP" Then
                Dim pongMessage As Byte() = Encoding.ASCII.GetBytes("GOTPINGUDP")

                UDPlistener.BeginSendTo(pongMessage, 0, pongMessage.Length, SocketFlags.None, senderEndpoint, AddressOf UDPSendComplete, senderEndpoint)
            Else
                processCommand(receivedData)
            End If

            StartUDPReceive()

        Catch ex As Exception
        End Try
    End Sub

    Sub sendUDPMessage(ByVal handler As Socket, ByVal message As String)
        sendUDPData(handler, message + EOFChar)
    End Sub

    Public Sub sendUDPData(ByVal handler As Socket, ByVal data As String)

        Dim byteData As Byte() = Encoding.ASCII.GetBytes(data)
        handler.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AddressOf UDPSendComplete, Nothing)

    End Sub

    Private Sub UDPSendComplete(ByVal ar As IAsyncResult)

        Try
            Dim bytesSent As Integer = UDPlistener.EndSend(ar)
        Catch ex As Exception
        End Try

    End Sub

    Private Function isConnected(ByVal thisStateObject As StateObject) As Boolean
        If Not thisStateObject Is Nothing Then
            If Not thisStateObject.workSocket Is Nothing Then
                Try

                    Dim handler As Socket = thisStateObject.workSocket
                    Return handler.Connected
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
        Dim thisStateObject As StateObject = CType(ar.AsyncState, StateObject)

        ''  Set a new worker socket to the state machine socket
        Dim handler As Socket = thisStateObject.workSocket

        Dim readChars As Integer

        If handler.Connected Then

            Try
                '  Read the arbitrary number of data bytes off the socket
                readChars = handler.EndReceive(ar)
                If readChars > 0 Then

                    currentStateObject = thisStateObject

                    Dim anyEndpoint As IPEndPoint = New IPEndPoint(IPAddress.Any, 0)
                    clientEndpoint = anyEndpoint
                    Dim incomingData As String = System.Text.Encoding.UTF8.GetString(thisStateObject.buffer, 0, readChars)

                    thisStateObject.commitToBuffer(readChars) 'This clears out the buffer, and stores commands in the stringbuffer

                    incomingStr = thisStateObject.getStringBuffer()

                    If isHTTPRequest(incomingStr) = True Then
                        Exit Sub
                    End If

                    ' Check for end of data tag. 
                    currentStateObject = thisStateObject
                    Dim pos As Integer = incomingStr.LastIndexOf(EOFChar)

                    If pos > 0 Then
                        Dim remainder As String
                        'Extract commands
                        remainder = incomingStr.Substring(pos + EOFChar.Length)
                        incomingStr = incomingStr.Substring(0, pos + EOFChar.Length)

                        thisStateObject.setBuff(remainder)
                    End If

                    If pos > 0 Then

                        Dim commands() As String = Split(incomingStr, EOFChar, -1, CompareMethod.Text)

                        For i As Integer = 0 To UBound(commands)

                            If (commands(i).ToString.Length > 0) Then
                                processCommand(commands(i))
                            End If

                        Next i

                    End If
                    handler.BeginReceive(thisStateObject.buffer, 0, 16, SocketFlags.None, AddressOf dataArrival, thisStateObject)

                Else ' If no data was recieved or socket is closed then the connection is considered to be 

                    Utils.debugPrint("Connection closed")
                    If handlers.ContainsKey(thisStateObject.socketID) = True Then handlers.Remove(thisStateObject.socketID)

                    handler.Close()
                    handler = Nothing

                End If
            Catch ex As Exception

                Dim remoteEndPoint As IPEndPoint = CType(handler.RemoteEndPoint, IPEndPoint)

                If remoteEndPoint.Address.ToString() <> "127.0.0.1" Then
                    If handlers.ContainsKey(thisStateObject.socketID) = True Then handlers.Remove(thisStateObject.socketID)
                    Utils.debugPrint("Data receive error: " + ex.Message)
                    mainRestartServer()
                End If
            End Try
        End If

    End Sub

    Private Sub showConnectionError(ByVal myError As String)
        Console.WriteLine(myError)
    End Sub

    Private Function isHTTPRequest(ByVal request As String) As Boolean

        If strLeft(request, 3) = "GET" Then
            Dim tokens As String() = request.Split("/"c)

            'GET / HTTP/1.1
            'A browser is trying to send a request. Send a response and close the socket
            If tokens.Length > 0 Then
                If tokens(0).Trim() = "GET" Then

                    Dim SendBuf As String = "<HTML><HEAD><TITLE>Success!</TITLE><meta name=""viewport"" content=""width=device-width,user-scalable=no"" /></HEAD><BODY BGCOLOR=#000000><br><br><p style=""font:12pt arial,geneva,sans-serif; text-align:center; color:green; font-weight:bold;"" >The Mobile TallaTor server running on """ & _
                        Environment.MachineName.ToString() & _
                        """ was able to receive your request.</p></BODY></HTML>" + vbCrLf
                    Dim byteArray = System.Text.Encoding.Default.GetBytes(SendBuf)
                    Dim ResponseHeader As String
                    ResponseHeader = "HTTP/1.0 200 OK " + vbCrLf + "Server: Mobile TallaTor Server " + vbCrLf + "Content-Type: text/html " + vbCrLf & "Content-Length: " & byteArray.Length & vbCrLf + vbCrLf
                    Dim byteHeader = Encoding.ASCII.GetBytes(ResponseHeader)

                    If Not currentStateObject Is Nothing Then
                        If Not currentStateObject.workSocket Is Nothing Then

                            Try
                                Dim handler As Socket = currentStateObject.workSocket
                                handler.NoDelay = False

                                If handler.Connected = True Then
                                    handler.Send(byteHeader, 0, byteHeader.Length, SocketFlags.None)
                                    handler.Send(byteArray, 0, byteArray.Length, SocketFlags.None)
                                End If

                            Catch
                            End Try
                        End If
                    End If

                    Return True

                End If
            End If
        End If
        Return False

    End Function

    Public Sub sendJpgImageToClient(ByVal theImage As Image, ByVal filename As String)
        Dim myCodecInfo As ImageCodecInfo()
        Dim jgpEncoder As ImageCodecInfo = Nothing
        Dim myEncoderParameters As EncoderParameters
        Dim myByteData As Byte()

        myCodecInfo = ImageCodecInfo.GetImageEncoders()

        For Each ici As ImageCodecInfo In myCodecInfo
            If ici.MimeType = "image/jpeg" Then
                jgpEncoder = ici
            End If
        Next

        myEncoderParameters = New EncoderParameters(1)

        myEncoderParameters.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, 90L)

        Dim memStream As New MemoryStream
        theImage.Save(memStream, jgpEncoder, myEncoderParameters)

        ReDim myByteData(CInt(memStream.Length))
        memStream.Position = 0
        memStream.Read(myByteData, 0, CInt(memStream.Length))
        sendFileToClient(myByteData, filename)
        myEncoderParameters = Nothing
        memStream = Nothing
        myByteData = Nothing
    End Sub

    Sub sendFileToClient(ByVal byteData As Byte(), ByVal filename As String)
        Dim commandData As Byte() = {}
        commandData = ArrayConcat(commandData, Encoding.UTF8.GetBytes(FileInfoChar & filename & EORChar & byteData.Length & FileStartChar))
        commandData = ArrayConcat(commandData, byteData)
        commandData = ArrayConcat(commandData, Encoding.UTF8.GetBytes(FileEndChar))

        sendRawDataToClient(commandData)
        commandData = Nothing
    End Sub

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

    Public Sub mainSendDataToClient(ByVal command As String)
        Dim pstSendDataDelegate As New PassThroughSendDataDelegate(AddressOf Me.sendDataToClient)

        Me.Invoke(pstSendDataDelegate, New Object() {command})
    End Sub

    Private Sub SendComplete(ByVal ar As IAsyncResult)

        Dim handler As Socket = CType(ar.AsyncState, Socket)

        Try

            Dim bytesSent As Integer = handler.EndSend(ar)

        Catch ex As Exception
        End Try
    End Sub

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

    Private Sub connectRequestForPassword(ByVal pass As String, ByVal proVersion As Long)
        Dim errorMessage As String = ""
        Dim upgradeNeeded As Boolean = False
        Dim connectOK As Boolean = False
        presentationModeEnabled = False 'If we are connecting, we just disconnected, so turn off presentation mode.

        If proVersion > Globals.MIN_PROTOCOL_VERSION Then
            errorMessage = "Please update the server and try connecting again"
            upgradeNeeded = True
        ElseIf proVersion < MIN_PROTOCOL_VERSION Then
            errorMessage = "The server is running a newer version than the app. Please update the app in the app store."
        ElseIf usesTetheredIP() = True Then
            'This is a transitional check (when moving over to tethered local internet sharing, from unicast tethering)
            'in order to exclude unicast tethered networks from accepting connections
            errorMessage = "The selected network interface is not supported."
        Else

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
            sendDataToClient("CONNECTED" + EORChar + "YES" + EORChar + "WIN" + EORChar + System.Environment.MachineName.ToString + EORChar + "Welcome" + EORChar + MACAddress + EORChar & PROTOCOL_VERSION)
            allowedIPs.setValue(clientIP, "1")

            currentAppName = ""
            checkAppActivity()
            initHotkeys()
            startApplicationPolling()
            startMediaPolling()

        Else
            allowClientControl = False
            sendDataToClient("CONNECTED" + EORChar + "NO" + EORChar + "WIN" + EORChar + System.Environment.MachineName.ToString + EORChar + errorMessage + EORChar + MACAddress + EORChar & PROTOCOL_VERSION)

        End If
        If upgradeNeeded = True Then
            restoreWindow()
            MsgBox("The app is running a newer version than the server, please update the server software now")
            Me.checkForUpdate()
        End If
    End Sub


End Class
