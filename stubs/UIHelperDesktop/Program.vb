' Stands in for UIHelperDesktop.exe, the desktop helper that injects mouse and key input for the
' server. It connects to the server's helper port 127.0.0.1:9999 and, instead of injecting
' input, prints each message it receives on a line of its own with the fields joined by "|".
' It ends on the message END or when the server closes the connection.

Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Private Const HELPER_SERVER_PORT As Integer = 9999
    Private Const CONNECT_WAIT_SECONDS As Integer = 30

    ' The same markers the server sets at start: a message ends with EOFChar and its fields are
    ' joined by EORChar.
    Private ReadOnly EOFChar As String = Chr(4)
    Private ReadOnly EORChar As String = Chr(30)

    Function Main() As Integer
        Dim client As Socket = connectToServer()
        If client Is Nothing Then
            Console.Error.WriteLine("UIHelperDesktop: no server on 127.0.0.1:" & HELPER_SERVER_PORT)
            Return 1
        End If

        Dim buffer(1023) As Byte
        Dim decoder As Decoder = Encoding.UTF8.GetDecoder()
        Dim received As New StringBuilder

        Try
            While True
                Dim bytesRead As Integer = client.Receive(buffer)
                If bytesRead = 0 Then
                    Exit While
                End If

                Dim chars(decoder.GetCharCount(buffer, 0, bytesRead) - 1) As Char
                Dim count As Integer = decoder.GetChars(buffer, 0, bytesRead, chars, 0)
                received.Append(chars, 0, count)

                ' Every complete message is printed; a partial one waits for the rest.
                Dim text As String = received.ToString()
                Dim endIndex As Integer = text.IndexOf(EOFChar)
                While endIndex >= 0
                    Dim msg As String = text.Substring(0, endIndex)
                    text = text.Substring(endIndex + 1)
                    Console.WriteLine(String.Join("|", msg.Split(EORChar)))
                    Console.Out.Flush()
                    If msg = "END" Then
                        client.Close()
                        Return 0
                    End If
                    endIndex = text.IndexOf(EOFChar)
                End While
                received = New StringBuilder(text)
            End While
        Catch ex As SocketException
            ' The server dropped the connection.
        End Try

        client.Close()
        Return 0
    End Function

    ''' <summary>
    ''' Tries every half second for up to 30 seconds, as the server may not be listening yet.
    ''' </summary>
    Private Function connectToServer() As Socket
        Dim endPoint As New IPEndPoint(IPAddress.Loopback, HELPER_SERVER_PORT)
        Dim giveUpTime As Date = Date.UtcNow.AddSeconds(CONNECT_WAIT_SECONDS)
        While True
            Dim client As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Try
                client.Connect(endPoint)
                client.NoDelay = True
                Return client
            Catch ex As SocketException
                client.Close()
            End Try
            If Date.UtcNow > giveUpTime Then
                Return Nothing
            End If
            Thread.Sleep(500)
        End While
        Return Nothing
    End Function
End Module
