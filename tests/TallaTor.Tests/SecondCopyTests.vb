Imports System.Net.Sockets

<CollectionDefinition("processes")>
Public Class ProcessCollection
End Class

''' <summary>
''' Copies of the program run as its users run it, each with its own settings folder.
''' </summary>
<Collection("processes")>
Public Class SecondCopyTests
    ''' <summary>
    ''' Every home folder startCopy makes, so that the test can delete them all when it ends.
    ''' </summary>
    Private ReadOnly homes As New List(Of String)

    Private Function startCopy() As Process
        ' A fresh folder per copy keeps the copies' saved settings apart.
        Dim home As String = Path.Combine(Path.GetTempPath(), "tallator-home-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        homes.Add(home)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TallaTor.exe") & """")
        start.UseShellExecute = False
        ' HOME and the XDG folders all point inside the copy's own folder, so its settings go
        ' there.
        start.EnvironmentVariables("HOME") = home
        start.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(home, "data")
        start.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, "config")
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(start)
    End Function

    ''' <summary>
    ''' Retries a CONNECT with no password until some copy answers, for up to 40 seconds, and
    ''' returns the CONNECTED answer's second field. A refused or dropped connection while a copy is
    ''' still starting is caught and tried again, and Nothing comes back at the deadline.
    ''' </summary>
    Private Function connectAnswer() As String
        Dim deadline As Date = Now.AddSeconds(40)
        Do
            Try
                Using client As New TestClient(ServerFixture.PORT)
                    client.Send("CONNECT", "", "4", "1")
                    Dim answer As String() = client.Expect("CONNECTED")
                    If answer IsNot Nothing Then Return answer(1)
                End Using
            Catch ex As SocketException
            Catch ex As IOException
            End Try
            If Now > deadline Then Return Nothing
            Thread.Sleep(250)
        Loop
    End Function

    <Fact>
    Public Sub SecondCopyAsksTheRunningOneToQuitAndTakesOver()
        Dim first As Process = startCopy()
        Dim second As Process = Nothing
        Try
            ' The first copy must already be serving before the second one starts.
            Assert.Equal("YES", connectAnswer())
            second = startCopy()
            ' Starting the second copy should make the first one exit.
            Assert.True(first.WaitForExit(40000), "the first copy did not quit")
            ' The answer now has to come from the second copy, which must still be running.
            Assert.Equal("YES", connectAnswer())
            Assert.False(second.HasExited)
        Finally
            ' second is still Nothing if the test failed before it started.
            For Each copy As Process In {first, second}
                If copy IsNot Nothing AndAlso Not copy.HasExited Then
                    copy.Kill()
                    copy.WaitForExit()
                End If
            Next
            For Each home As String In homes
                Directory.Delete(home, True)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ExitTellsTheInputHelperAndEndsTheProgram()
        ' Press does not wait, since the exit path may block on the UI thread.
        Using program As New ServerFixture()
            program.Press(Function() program.Form.ExitToolStripMenuItem)
            Assert.Equal("END", program.Helper.NextEvent())
            Assert.True(program.Exits())
            ' Once the program has ended, nothing listens on the port any more.
            Assert.Throws(Of SocketException)(Function() New TestClient(ServerFixture.PORT))
        End Using
    End Sub
End Class
