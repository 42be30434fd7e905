Imports System.Collections.Concurrent
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text

''' <summary>
''' The program's window and server, started as the program starts them (frmMain on its own UI
''' thread), with this test process playing the input helper on 127.0.0.1:9999.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    Public Const PORT As Integer = frmMain.DEFAULT_SERVER_PORT
    Public Property Form As frmMain
    Public ReadOnly Helper As HelperConnection
    Public ReadOnly DataDir As String = Path.Combine(Path.GetTempPath(), "tallator-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly uiThread As Thread

    Public Sub New()
        Directory.CreateDirectory(DataDir)
        File.WriteAllText(Path.Combine(DataDir, "tracks.txt"), "First Song|Artist One|Album A|200" & vbLf & "Second Song|Artist Two|Album B|180" & vbLf & "Third Song|Artist Three|Album C|150" & vbLf)
        File.WriteAllText(Path.Combine(DataDir, "deck.txt"), "Welcome|Say hello|0" & vbLf & "Secret|Not shown|1" & vbLf & "Agenda|Three points|0" & vbLf & "Wrap up|Questions|0" & vbLf)
        Environment.SetEnvironmentVariable("TALLATOR_SPOTIFY_TRACKS", Path.Combine(DataDir, "tracks.txt"))
        Environment.SetEnvironmentVariable("TALLATOR_PRESENTATION", Path.Combine(DataDir, "deck.txt"))
        setAllSettings(True)
        TallaTor.My.MySettings.Default.PointerSpeed = 7
        TallaTor.My.MySettings.Default.Save()

        Dim shown As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                  Form = New frmMain()
                                  AddHandler Form.Shown, Sub() shown.Set()
                                  Application.Run(Form)
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        If Not shown.WaitOne(60000) Then Throw New TimeoutException("the Server Settings window did not open")
        Helper = New HelperConnection()
    End Sub

    ''' <summary>
    ''' Runs on the window's UI thread, as a person's clicks do.
    ''' </summary>
    Public Function Ui(Of T)(ByVal work As Func(Of T)) As T
        Dim result As IAsyncResult = Form.BeginInvoke(work)
        If Not result.AsyncWaitHandle.WaitOne(20000) Then Throw New TimeoutException("the window's thread is blocked")
        Return CType(Form.EndInvoke(result), T)
    End Function

    Public Sub Ui(ByVal work As Action)
        Ui(Function()
               work()
               Return True
           End Function)
    End Sub

    ''' <summary>
    ''' Calls one of the window's own private members, as its events do.
    ''' </summary>
    Public Function CallForm(ByVal name As String, ParamArray args() As Object) As Object
        Return Ui(Function() GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(Form, args))
    End Function

    ''' <summary>
    ''' Starts one of the window's own private members that opens a modal dialog, without waiting.
    ''' </summary>
    Public Sub StartCall(ByVal name As String, ParamArray args() As Object)
        Form.BeginInvoke(New Action(Sub() GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, args)))
    End Sub

    Public Function FormField(ByVal name As String) As Object
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>
    ''' A program (a shell script) that leaves a file beside itself when it runs.
    ''' </summary>
    Public Function MarkerProgram(ByVal folder As String, ByVal name As String) As String
        Directory.CreateDirectory(folder)
        Dim program As String = Path.Combine(folder, name)
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "touch """ & program & ".ran""" & vbLf)
        Process.Start("chmod", "+x """ & program & """").WaitForExit()
        Return program
    End Function

    Public Function HasRun(ByVal program As String) As Boolean
        Dim deadline As Date = Now.AddSeconds(10)
        While Not File.Exists(program & ".ran") And Now < deadline
            Thread.Sleep(100)
        End While
        Return File.Exists(program & ".ran")
    End Function

    ''' <summary>
    ''' Waits until the server has seen every client leave, so that the next test starts alone.
    ''' </summary>
    Public Sub WaitForNoClients()
        Dim handlers As IDictionary = CType(FormField("handlers"), IDictionary)
        Dim deadline As Date = Now.AddSeconds(10)
        While handlers.Count > 0 And Now < deadline
            Thread.Sleep(50)
        End While
        Thread.Sleep(200)
        Helper.Drain()
    End Sub

    ''' <summary>
    ''' Runs work with the server restarted on a saved password, then goes back to none.
    ''' </summary>
    Public Sub WithPassword(ByVal password As String, ByVal work As Action)
        WaitForNoClients()
        TallaTor.My.MySettings.Default.Pass = password
        CallForm("startServer")
        Try
            work()
        Finally
            TallaTor.My.MySettings.Default.Pass = ""
            CallForm("startServer")
        End Try
    End Sub

    ''' <summary>
    ''' A client that has connected with the saved password.
    ''' </summary>
    Public Function Connected(Optional ByVal deviceType As String = "1") As TestClient
        WaitForNoClients()
        Dim client As New TestClient(PORT)
        client.Send("CONNECT", TallaTor.My.MySettings.Default.Pass, "4", deviceType)
        Assert.Equal("YES", client.Expect("CONNECTED")(1))
        Return client
    End Function

    ''' <summary>
    ''' Whether condition comes true within a few seconds, for what runs after a dialog closes.
    ''' </summary>
    Public Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(5)
        Do
            If condition() Then Return True
            If Now > deadline Then Return False
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>
    ''' Clicks a button or menu that may open a modal dialog, without waiting for it to close.
    ''' </summary>
    Public Sub Press(ByVal item As Func(Of Object))
        Form.BeginInvoke(New Action(Sub() CallByName(item(), "PerformClick", CallType.Method)))
    End Sub

    ''' <summary>
    ''' Answers the message box that is showing with the button for answer and gives its text.
    ''' </summary>
    Public Function AnswerMessageBox(ByVal answer As DialogResult) As String
        AnswerMessageBox = WithDialog(Of Form, String)(Function(box)
                                               Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                               CType(box.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box), Button()) _
                                                   .First(Function(b) b IsNot Nothing AndAlso b.Text = answer.ToString()).PerformClick()
                                               Return text
                                           End Function, "MessageBoxForm")
    End Function

    ''' <summary>
    ''' Waits for a modal dialog that a click opened, then does work in it on the UI thread.
    ''' </summary>
    Public Sub InDialog(Of TForm As Form)(ByVal work As Action(Of TForm))
        WithDialog(Of TForm, Boolean)(Function(dialog)
                                          work(dialog)
                                          Return True
                                      End Function)
    End Sub

    ''' <summary>
    ''' Waits for a modal dialog that a click opened, then hands it to work on the UI thread.
    ''' </summary>
    Public Function WithDialog(Of TForm As Form, TResult)(ByVal work As Func(Of TForm, TResult), Optional ByVal typeName As String = Nothing) As TResult
        Dim deadline As Date = Now.AddSeconds(10)
        Do
            Dim dialog As TForm = Ui(Function() Application.OpenForms.OfType(Of TForm)().FirstOrDefault(Function(f) f.Visible And (typeName Is Nothing OrElse f.GetType().Name = typeName)))
            If dialog IsNot Nothing Then
                WithDialog = Ui(Function() work(dialog))
                ' When the work closed the dialog, wait until the code that opened it goes on: the
                ' dialog's loop ends on the next message, and the one after runs past it.
                Dim closing As Date = Now.AddMilliseconds(1500)
                While Ui(Function() dialog.Visible) And Now < closing
                    Thread.Sleep(50)
                End While
                Ui(Function() True)
                Ui(Function() True)
                Return WithDialog
            End If
            If Now > deadline Then Throw New TimeoutException("no " & GetType(TForm).Name & " opened")
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>
    ''' Closes every dialog a failed test may have left open, innermost first.
    ''' </summary>
    Public Sub CloseDialogs()
        Do
            Dim dialog As Form = Ui(Function() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot Form And f.Visible))
            If dialog Is Nothing Then Return
            Ui(Sub() dialog.Close())
        Loop
    End Sub

    ''' <summary>
    ''' Whether the window's thread ends, as the program does when it exits.
    ''' </summary>
    Public Function Exits() As Boolean
        Return uiThread.Join(20000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Helper.Dispose()
        If uiThread.IsAlive Then
            CallForm("stopServer")
            CallForm("stopBonjour")
            Ui(Sub() Form.Close())
            uiThread.Join(10000)
        End If
        Try
            Directory.Delete(DataDir, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

''' <summary>
''' A client of the server, as the phone app is: it sends commands and reads the answers and files.
''' </summary>
Public Class TestClient
    Implements IDisposable

    Private ReadOnly socket As TcpClient
    Private ReadOnly pending As New List(Of Byte)
    Public ReadOnly Files As New Dictionary(Of String, Byte())

    Public Sub New(ByVal port As Integer)
        socket = New TcpClient("127.0.0.1", port)
    End Sub

    Public Sub Send(ByVal ParamArray fields() As String)
        SendRaw(String.Join(ChrW(30), fields) & ChrW(4))
    End Sub

    Public Sub SendRaw(ByVal text As String)
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        socket.GetStream().Write(data, 0, data.Length)
    End Sub

    ''' <summary>
    ''' Reads until a message whose first field is name and gives its fields; Nothing when none
    ''' comes in time. Files on the way are kept in Files.
    ''' </summary>
    Public Function Expect(ByVal name As String, Optional ByVal timeoutMs As Integer = 8000) As String()
        Dim deadline As Date = Now.AddMilliseconds(timeoutMs)
        Do
            Dim message As String() = readMessage(deadline)
            If message Is Nothing OrElse message(0) = name Then Return message
        Loop
    End Function

    Public Function ReadAll(Optional ByVal timeoutMs As Integer = 1500) As String
        Dim deadline As Date = Now.AddMilliseconds(timeoutMs)
        While readChunk(deadline)
        End While
        Return Encoding.UTF8.GetString(pending.ToArray())
    End Function

    Private Function readMessage(ByVal deadline As Date) As String()
        Do
            If pending.Count > 0 AndAlso pending(0) = 1 Then
                Dim nameEnd As Integer = pending.IndexOf(30)
                Dim start As Integer = pending.IndexOf(2)
                If nameEnd > 0 And start > nameEnd Then
                    Dim count As Integer = CInt(Encoding.UTF8.GetString(pending.GetRange(nameEnd + 1, start - nameEnd - 1).ToArray()))
                    If pending.Count >= start + count + 2 Then
                        Files(Encoding.UTF8.GetString(pending.GetRange(1, nameEnd - 1).ToArray())) = pending.GetRange(start + 1, count).ToArray()
                        pending.RemoveRange(0, start + count + 2)
                        Continue Do
                    End If
                End If
            Else
                Dim messageEnd As Integer = pending.IndexOf(4)
                If messageEnd >= 0 Then
                    Dim text As String = Encoding.UTF8.GetString(pending.GetRange(0, messageEnd).ToArray())
                    pending.RemoveRange(0, messageEnd + 1)
                    Return text.Split(ChrW(30))
                End If
            End If
            If Not readChunk(deadline) Then Return Nothing
        Loop
    End Function

    Private Function readChunk(ByVal deadline As Date) As Boolean
        Dim remaining As Double = (deadline - Now).TotalMilliseconds
        If remaining <= 0 OrElse Not socket.Client.Poll(CInt(remaining * 1000), SelectMode.SelectRead) Then Return False
        Dim buffer(65535) As Byte
        Dim count As Integer = socket.GetStream().Read(buffer, 0, buffer.Length)
        If count = 0 Then Return False
        pending.AddRange(buffer.Take(count))
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        socket.Close()
    End Sub
End Class

''' <summary>
''' The input helper's end of 127.0.0.1:9999: every event the server sends it, as fields.
''' </summary>
Public Class HelperConnection
    Implements IDisposable

    Private ReadOnly socket As New TcpClient("127.0.0.1", 9999)
    Private ReadOnly events As New BlockingCollection(Of String())

    Public Sub New()
        Dim reader As New Thread(AddressOf readEvents)
        reader.IsBackground = True
        reader.Start()
    End Sub

    Private Sub readEvents()
        Dim text As New StringBuilder
        Dim buffer(4095) As Byte
        Try
            Do
                Dim count As Integer = socket.GetStream().Read(buffer, 0, buffer.Length)
                If count = 0 Then Exit Do
                text.Append(Encoding.UTF8.GetString(buffer, 0, count))
                Dim all As String = text.ToString()
                Dim messageEnd As Integer = all.IndexOf(ChrW(4))
                While messageEnd >= 0
                    events.Add(all.Substring(0, messageEnd).Split(ChrW(30)))
                    all = all.Substring(messageEnd + 1)
                    messageEnd = all.IndexOf(ChrW(4))
                End While
                text.Clear().Append(all)
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' The next event, as "MOUSE_EVENT|flags|x|y|z|modifiers" or "KEY_EVENT|key|modifiers|nonUS";
    ''' Nothing when none comes in time.
    ''' </summary>
    Public Function NextEvent(Optional ByVal timeoutMs As Integer = 5000) As String
        Dim fields As String() = Nothing
        If events.TryTake(fields, timeoutMs) Then Return String.Join("|", fields)
        Return Nothing
    End Function

    Public Sub Drain()
        Dim fields As String() = Nothing
        While events.TryTake(fields, 100)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        socket.Close()
    End Sub
End Class
