''' <summary>
''' Checks media control and slide shows as seen by a client. The media test fakes a Spotify player
''' with a process named Spotify and a tracks.txt file in the fixture's data directory, then lets
''' the server find them over time. The slide show test steps a three-slide presentation from start
''' to end. US holds ChrW(31), the field separator in the answers compared here.
''' </summary>
<Collection("server")>
Public Class MediaPresentationTests
    Private ReadOnly server As ServerFixture
    Private ReadOnly US As Char = ChrW(31)

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    <Fact>
    Public Sub SpotifyIsDetectedControlledAndItsTrackAndAlbumSent()
        ' An empty ProgramKeys map means no program-specific media keys are configured during this
        ' test.
        saveSettingsForKey("ProgramKeys", New HashMap)
        Dim player As String = Path.Combine(server.DataDir, "Spotify")
        ' A copy of /bin/sleep under the name Spotify gives the server a running process with that
        ' name and no real player.
        File.Copy("/bin/sleep", player, True)
        Process.Start("chmod", "+x """ & player & """").WaitForExit()
        ' Spotify still starting: the first connect finds no tracks, a later one does.
        Dim tracks As String = Path.Combine(server.DataDir, "tracks.txt")
        File.Move(tracks, tracks & ".later")
        ' The fake player sleeps for 120 seconds, long enough for the test, and is killed in the
        ' Finally block.
        Dim spotify As Process = Process.Start(player, "120")
        Try
            Using client As TestClient = server.Connected()
                ' The tracks file is restored only after the client has connected, so the album
                ' update must come from a later check and not the first one.
                Thread.Sleep(1500)
                File.Move(tracks & ".later", tracks)
                Assert.Equal({"MEDIAALBUMUPDATE", "Album A", "Artist One", "AlbumArtwork.jpg", "Spotify"}, client.Expect("MEDIAALBUMUPDATE", 10000))
                ' client.Files holds the bytes received under the name given in the album update.
                Using artwork As Image = Image.FromStream(New MemoryStream(client.Files("AlbumArtwork.jpg")))
                    Assert.Equal(640, artwork.Width)
                End Using
                Dim track As String() = client.Expect("MEDIATRACKUPDATE")
                ' Fields 1 to 3 hold the track name and two numbers, "0" and "200". Field 5
                ' changes from "0" to "1" after PLAYPAUSE.
                Assert.Equal({"First Song", "0", "200"}, track.Skip(1).Take(3))
                Assert.Equal("0", track(5))
                client.Send("PLAYPAUSE")
                Assert.Equal("1", client.Expect("MEDIATRACKUPDATE")(5))
                client.Send("TRACKNEXT")
                Assert.Equal("Second Song", client.Expect("MEDIATRACKUPDATE")(1))
            End Using
        Finally
            spotify.Kill()
            spotify.WaitForExit()
        End Try
        ' With no player running, the media commands fall to the program's keys.
        Using client As TestClient = server.Connected()
            ' The pause gives the server time to notice that the player has exited before
            ' PLAYPAUSE is sent.
            Thread.Sleep(3500)
            client.Send("PLAYPAUSE")
            Assert.Null(client.Expect("MEDIATRACKUPDATE", 1000))
        End Using
    End Sub

    <Fact>
    Public Sub SlideShowIsStartedSteppedDescribedListedAndEnded()
        Using client As TestClient = server.Connected("1")
            client.Send("OPTION", "PRESENTATION", "1")
            client.Send("PRESENTATIONSWITCHSLIDE", "1")
            ' Answers carry the current slide and the slide count, 3 here. Twenty seconds are
            ' allowed for the show to start.
            Assert.Equal({"PRESENTATIONSWITCHSLIDE", "1", "3"}, client.Expect("PRESENTATIONSWITCHSLIDE", 20000))
            client.Send("PRESENTATIONNEXT")
            Assert.Equal({"PRESENTATIONSWITCHSLIDE", "2", "3"}, client.Expect("PRESENTATIONSWITCHSLIDE", 10000))

            ' A slide past the last one has no image to send; the next request is still answered.
            client.Send("PRESENTATIONSLIDEINFO", "9")
            client.Send("PRESENTATIONSLIDEINFO", "2")
            ' The fields are slide number, count, notes, title, image name and "0", joined by US.
            Assert.Equal("2" & US & "3" & US & "Three points" & US & "Agenda" & US & "Slide2.jpg" & US & "0", client.Expect("PRESENTATIONSLIDEINFO")(1))
            ' The slide image arrives as a file under the name given in field 4, at 320 pixels
            ' wide.
            Using slide As Image = Image.FromStream(New MemoryStream(client.Files("Slide2.jpg")))
                Assert.Equal(320, slide.Width)
            End Using

            client.Send("PRESENTATIONSLIDELIST")
            ' Slides are listed as number and title pairs joined by US, with rows joined by
            ' ChrW(29).
            Assert.Equal(String.Join(ChrW(29), "1" & US & "Welcome", "2" & US & "Agenda", "3" & US & "Wrap up"), client.Expect("PRESENTATIONSLIDELIST")(1))

            client.Send("PRESENTATIONSWITCHSLIDE", "0")
            ' Switching to slide 0 ends the show, and the answer reports slide 0 of 0.
            Assert.Equal({"0", "0"}, client.Expect("PRESENTATIONSWITCHSLIDE", 10000).Skip(1).Take(2))
            client.Send("OPTION", "PRESENTATION", "0")
        End Using
    End Sub
End Class
