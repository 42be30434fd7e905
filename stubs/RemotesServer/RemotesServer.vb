' Stands in for the remotes and update server behind https://remotes.example/serverapp/. It keeps
' published remotes in a folder, one XML file per product ID, and answers the program's form POSTs
' (MOD=CHECK_REMOTE_UPDATES, PUBLISH_REMOTE, CHECK_SERVER_VERSION) over HTTPS.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml

''' <summary>
''' Main reads the remotes folder, newest version, download URL and certificate from the command
''' line, then accepts loopback connections in a loop and passes them to handleClient. handleClient
''' completes a TLS 1.2 handshake, reads header bytes up to the blank line and a body of
''' Content-Length bytes, and decodes that body as a URL-encoded form whose MOD field picks the
''' handler. An exception inside a handler becomes a 400 answer carrying its message, and
''' writeAnswer then sends an HTTP/1.0 reply before the stream is closed. Stored files wrap one
''' Program element in the ProgramKeys root built by newProgramKeys, and toText writes them as UTF-8
''' without a byte order mark.
''' </summary>
Module RemotesServer
    Private Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
    Private remotesFolder As String
    Private newestVersion As String
    Private downloadUrl As String

    Sub Main(ByVal args As String())
        If args.Length < 4 Then
            Console.Error.WriteLine("usage: RemotesServer.exe <remotes folder> <newest version> <download page URL> <certificate.pfx> [pfx password] [port]")
            Environment.ExitCode = 2
            Return
        End If
        remotesFolder = args(0)
        newestVersion = args(1)
        downloadUrl = args(2)
        Dim password As String = ""
        If args.Length > 4 Then password = args(4)
        Dim port As Integer = 443
        If args.Length > 5 Then port = Integer.Parse(args(5))
        Directory.CreateDirectory(remotesFolder)
        Dim certificate As New X509Certificate2(args(3), password)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Listening on port " & port & " for POST /serverapp/, remotes in " & remotesFolder)
        ' One connection at a time, so product IDs handed out cannot collide.
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Try
                handleClient(client, certificate)
            Catch ex As Exception
                Console.WriteLine("Connection failed: " & ex.Message)
            End Try
            client.Close()
        End While
    End Sub

    Private Sub handleClient(ByVal client As TcpClient, ByVal certificate As X509Certificate2)
        client.ReceiveTimeout = 10000
        client.SendTimeout = 10000
        Dim ssl As New SslStream(client.GetStream(), False)
        ssl.AuthenticateAsServer(certificate, False, SslProtocols.Tls12, False)

        ' Request line and headers, up to the blank line.
        Dim head As New StringBuilder
        Do
            Dim b As Integer = ssl.ReadByte()
            If b < 0 Then Exit Sub
            head.Append(ChrW(b))
        Loop Until head.Length >= 4 AndAlso head.ToString(head.Length - 4, 4) = vbCrLf & vbCrLf
        Dim lines As String() = head.ToString.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim requestLine As String() = lines(0).Split(" "c)
        Dim contentLength As Integer = 0
        For i As Integer = 1 To lines.Length - 1
            Dim colon As Integer = lines(i).IndexOf(":")
            If colon > 0 AndAlso lines(i).Substring(0, colon).Trim.ToLower = "content-length" Then
                contentLength = Integer.Parse(lines(i).Substring(colon + 1).Trim)
            End If
        Next
        Dim body(contentLength - 1) As Byte
        Dim received As Integer = 0
        While received < contentLength
            Dim n As Integer = ssl.Read(body, received, contentLength - received)
            If n = 0 Then Exit While
            received += n
        End While

        Dim form As Dictionary(Of String, String) = parseForm(Encoding.ASCII.GetString(body, 0, received))
        Dim action As String = getField(form, "MOD")
        Dim status As Integer = 200
        Dim contentType As String = "text/plain; charset=utf-8"
        Dim answer As String = ""
        If requestLine.Length < 2 OrElse requestLine(0) <> "POST" Then
            status = 405
        ElseIf requestLine(1) <> "/serverapp/" Then
            status = 404
        Else
            Try
                Select Case action
                    Case "CHECK_REMOTE_UPDATES"
                        contentType = "text/xml; charset=utf-8"
                        answer = checkRemoteUpdates(getField(form, "PID"), getField(form, "LastSyncDate"))
                    Case "PUBLISH_REMOTE"
                        answer = publishRemote(getField(form, "REMOTE"))
                    Case "CHECK_SERVER_VERSION"
                        answer = newestVersion & vbCrLf & downloadUrl
                    Case Else
                        status = 400
                End Select
            Catch ex As Exception
                status = 400
                answer = ex.Message
            End Try
        End If
        Console.WriteLine(lines(0) & " MOD=" & action & " -> " & status)
        writeAnswer(ssl, status, contentType, answer)
        ssl.Close()
    End Sub

    Private Sub writeAnswer(ByVal ssl As SslStream, ByVal status As Integer, ByVal contentType As String, ByVal answer As String)
        Dim reason As String = "OK"
        Select Case status
            Case 400
                reason = "Bad Request"
            Case 404
                reason = "Not Found"
            Case 405
                reason = "Method Not Allowed"
        End Select
        Dim body As Byte() = Encoding.UTF8.GetBytes(answer)
        Dim head As String = "HTTP/1.0 " & status & " " & reason & vbCrLf & _
            "Content-Type: " & contentType & vbCrLf & _
            "Content-Length: " & body.Length & vbCrLf & _
            "Connection: close" & vbCrLf & vbCrLf
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
        ssl.Write(headBytes, 0, headBytes.Length)
        ssl.Write(body, 0, body.Length)
        ssl.Flush()
    End Sub

    ''' <summary>
    ''' The one remote with that product ID, or, without one, every remote changed after
    ''' lastSyncDate (all of them when it is empty or does not parse).
    ''' </summary>
    Private Function checkRemoteUpdates(ByVal pid As String, ByVal lastSyncDate As String) As String
        Dim doc As XmlDocument = newProgramKeys()
        If pid <> "" Then
            Dim id As Integer
            If Integer.TryParse(pid, id) AndAlso File.Exists(remoteFile(id)) Then
                doc.DocumentElement.AppendChild(doc.ImportNode(loadProgram(remoteFile(id)), True))
            End If
        Else
            Dim since As DateTime = DateTime.MinValue
            DateTime.TryParse(lastSyncDate, CultureInfo.InvariantCulture, DateTimeStyles.None, since)
            For Each path As String In Directory.GetFiles(remotesFolder, "*.xml")
                Dim program As XmlNode = loadProgram(path)
                If DateTime.Parse(program("ModifiedDate").InnerText, CultureInfo.InvariantCulture) > since Then
                    doc.DocumentElement.AppendChild(doc.ImportNode(program, True))
                End If
            Next
        End If
        Return toText(doc)
    End Function

    ''' <summary>
    ''' Keeps the first Program of remoteXml under a new product ID, one more than the highest kept,
    ''' with PID and ModifiedDate set, and returns that ID.
    ''' </summary>
    Private Function publishRemote(ByVal remoteXml As String) As String
        Dim remote As New XmlDocument
        remote.LoadXml(remoteXml)
        Dim program As XmlNode = remote.DocumentElement.SelectSingleNode("Program")
        If program Is Nothing Then Throw New Exception("REMOTE has no Program")
        Dim pid As Integer = 1
        For Each path As String In Directory.GetFiles(remotesFolder, "*.xml")
            Dim id As Integer
            If Integer.TryParse(System.IO.Path.GetFileNameWithoutExtension(path), id) AndAlso id >= pid Then
                pid = id + 1
            End If
        Next
        setChild(program, "PID", pid.ToString)
        setChild(program, "ModifiedDate", DateTime.Now.ToString(DATE_FORMAT, CultureInfo.InvariantCulture))
        Dim doc As XmlDocument = newProgramKeys()
        doc.DocumentElement.AppendChild(doc.ImportNode(program, True))
        File.WriteAllText(remoteFile(pid), toText(doc))
        Return pid.ToString
    End Function

    ''' <summary>
    ''' Replaces any child of that name, in any case, since the program's maps ignore case.
    ''' </summary>
    Private Sub setChild(ByVal program As XmlNode, ByVal name As String, ByVal value As String)
        For i As Integer = program.ChildNodes.Count - 1 To 0 Step -1
            If String.Equals(program.ChildNodes(i).Name, name, StringComparison.OrdinalIgnoreCase) Then
                program.RemoveChild(program.ChildNodes(i))
            End If
        Next
        Dim element As XmlElement = program.OwnerDocument.CreateElement(name)
        element.InnerText = value
        program.AppendChild(element)
    End Sub

    Private Function remoteFile(ByVal pid As Integer) As String
        Return System.IO.Path.Combine(remotesFolder, pid & ".xml")
    End Function

    Private Function loadProgram(ByVal path As String) As XmlNode
        Dim doc As New XmlDocument
        doc.Load(path)
        Return doc.DocumentElement.SelectSingleNode("Program")
    End Function

    Private Function newProgramKeys() As XmlDocument
        Dim doc As New XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        doc.AppendChild(doc.CreateElement("ProgramKeys"))
        Return doc
    End Function

    Private Function toText(ByVal doc As XmlDocument) As String
        Dim stream As New MemoryStream
        Dim settings As New XmlWriterSettings
        settings.Encoding = New UTF8Encoding(False)
        Dim writer As XmlWriter = XmlWriter.Create(stream, settings)
        doc.Save(writer)
        writer.Close()
        Return Encoding.UTF8.GetString(stream.ToArray)
    End Function

    Private Function getField(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        If form.ContainsKey(name) Then Return form(name)
        Return ""
    End Function

    Private Function parseForm(ByVal body As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each pair As String In body.Split("&"c)
            If pair = "" Then Continue For
            Dim equals As Integer = pair.IndexOf("=")
            If equals < 0 Then
                form(urlDecode(pair)) = ""
            Else
                form(urlDecode(pair.Substring(0, equals))) = urlDecode(pair.Substring(equals + 1))
            End If
        Next
        Return form
    End Function

    ''' <summary>
    ''' Undoes Utils.URLEncode: "+" is a space and "%" escapes a character code. That encoder writes
    ''' codes below 16 with a single hex digit ("%A" for a line feed), so one digit is taken when
    ''' the second is not hex.
    ''' </summary>
    Private Function urlDecode(ByVal text As String) As String
        Dim bytes As New List(Of Byte)
        Dim i As Integer = 0
        While i < text.Length
            Dim c As Char = text(i)
            If c = "+"c Then
                bytes.Add(32)
                i += 1
            ElseIf c = "%"c AndAlso i + 1 < text.Length AndAlso Uri.IsHexDigit(text(i + 1)) Then
                Dim digits As Integer = 1
                If i + 2 < text.Length AndAlso Uri.IsHexDigit(text(i + 2)) Then digits = 2
                bytes.Add(Convert.ToByte(text.Substring(i + 1, digits), 16))
                i += 1 + digits
            Else
                bytes.Add(CByte(AscW(c) And 255))
                i += 1
            End If
        End While
        Return Encoding.GetEncoding(28591).GetString(bytes.ToArray)
    End Function
End Module
