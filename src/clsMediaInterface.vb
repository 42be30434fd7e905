' Tracks whichever of iTunes or Spotify is running, polls it from a background thread every few
' seconds, and reports changes to a client through two events: SendData for text commands with
' fields joined by EORChar, and sendFileToClient for artwork bytes. Each cycle, a process scan
' sets the running flags, getManagedMediaProgram picks the player, and the player-specific poll
' compares fresh values with the public fields and sends an update only when something changed.
' Client commands go through processCommand, which acts on the player and then polls at once. The
' caller thread and the polling thread both read and write these shared fields.
Imports iTunesLib
Imports SpotifyAPI
Imports SpotifyAPI.SpotifyLocalAPI


Public Class clsMediaInterface

    ''' <summary>
    ''' Seconds between polling cycles; backgroundPollingRunner multiplies it by 1000, so 3 gives a
    ''' 3000 ms sleep.
    ''' </summary>
    Const MEDIA_POLLING_INTERVAL As Integer = 3
    ''' <summary>
    ''' getManagedMediaProgram returns these values; MEDIA_TYPE_OTHER means no supported player, and
    ''' processCommand then refuses every command.
    ''' </summary>
    Public Enum MEDIA_PROGRAM_TYPE
        MEDIA_TYPE_ITUNES = 0
        MEDIA_TYPE_SPOTIFY = 1
        MEDIA_TYPE_OTHER = 2
    End Enum

    ''' <summary>
    ''' Carries one text message whose fields are separated by EORChar; the handler is expected to
    ''' pass it on to the client.
    ''' </summary>
    Public Event SendData(ByVal command As String)
    ''' <summary>
    ''' Raised with JPEG artwork bytes and the file name that the album message will refer to.
    ''' </summary>
    Public Event sendFileToClient(ByVal byteData() As Byte, ByVal filename As String)


    ' Background polling thread
    Private pollingThread As System.Threading.Thread
    ''' <summary>
    ''' Loop condition for backgroundPollingRunner, checked after each sleep; stopPolling clears it.
    ''' </summary>
    Private isAppPolling As Boolean

    ' Media Runner info
    Public currentMediaApp As String
    ''' <summary>
    ''' Set only by checkForMediaApplication; getManagedMediaProgram works from the currentMediaApp
    ''' string instead.
    ''' </summary>
    Public currentMediaAppType As MEDIA_PROGRAM_TYPE
    ''' <summary>
    ''' The running flags gate iTunesApp and spotifyApp, so while a flag is False no call reaches
    ''' that player.
    ''' </summary>
    Public isSpotifyRunning As Boolean
    Public isItunesRunning As Boolean
    Public artistName As String
    Public albumName As String
    ''' <summary>
    ''' After resetFlags this is Nothing, which VB compares as an empty string, so the next poll of
    ''' any named track counts as a change.
    ''' </summary>
    Public trackName As String
    Public trackNumber As Integer
    Public trackDuration As Double
    Public trackPosition As Double
    Public albumArtwork As Bitmap
    Public artworkFormat As String
    Public isMediaPlaying As Boolean
    Public appName As String
    ''' <summary>
    ''' Set by setIsMediaPlaying(True) and cleared to Nothing after each sent update and by
    ''' resetFlags; Nothing is Date.MinValue, so the timing checks then see a very large elapsed
    ''' time.
    ''' </summary>
    Private lastActiveMediaUpdateTime As Date


    ' Handle itunes integration
    Private WithEvents iTunesObject As iTunesLib.iTunesApp = Nothing


    ' Spotify Handler
    Private spotifyObject As SpotifyAPI.SpotifyLocalAPI.SpotifyLocalAPIClass = Nothing
    ''' <summary>
    ''' Filled only after a successful Connect in spotifyApp; pollSpotify and the Spotify controls
    ''' exit while it is Nothing.
    ''' </summary>
    Private spotifyMusicHandler As SpotifyAPI.SpotifyLocalAPI.SpotifyMusicHandler
    Private spotifyEventHandler As SpotifyAPI.SpotifyLocalAPI.SpotifyEventHandler


    ''' <summary>
    ''' Runs one process scan so the running flags are valid before the first poll or command.
    ''' </summary>
    Public Sub New()
        initMedia()
    End Sub

    Private Sub initMedia()
        ' Look on app launch to see if itunes is running
        checkMediaAppRunning()
    End Sub

    Public Sub startMediaPolling()

    End Sub



    Public Sub startPolling()

        ' Clearing the stored track first makes the new thread's first poll send full updates.
        resetFlags()

        If pollingThread IsNot Nothing Then
            If pollingThread.IsAlive Then
                writeDebugLog("Abort thread")
                pollingThread.Abort()
            End If
        End If

        ' The flag must be True before Start, or the loop would end at its first check.
        isAppPolling = True
        pollingThread = New System.Threading.Thread(AddressOf backgroundPollingRunner)
        ' Runs the thread in a single-threaded apartment, where the iTunes COM object is created
        ' and called during polling.
        pollingThread.SetApartmentState(Threading.ApartmentState.STA)
        ' A background thread does not keep the program running after it exits.
        pollingThread.IsBackground = True
        pollingThread.Start()


        writeDebugLog("Thread Started")

    End Sub

    Public Sub stopPolling()
        ' The thread notices this only at its next loop check, so a cycle already running
        ' finishes, and its process scan can set the running flags again after
        ' resetMediaRunningFlags.
        isAppPolling = False

        resetMediaRunningFlags()
        resetFlags()

    End Sub


    Private Sub backgroundPollingRunner()

        ' Rescanning processes before each poll means a player that exits stops being polled
        ' within one interval.
        While isAppPolling
            checkMediaAppRunning()
            pollMediaApp()
            System.Threading.Thread.Sleep(MEDIA_POLLING_INTERVAL * 1000)
        End While
        pollingThread.Abort()
        pollingThread = Nothing
        writeDebugLog("Thread Ended")
    End Sub

    ''' <summary>
    ''' Meant as the first step of an outside scan: reset, report each running name through
    ''' checkForMediaProcess, then call completeMediaRunningFlags.
    ''' </summary>
    Public Sub resetMediaRunningFlags()
        isSpotifyRunning = False
        isItunesRunning = False
    End Sub


    Public Sub completeMediaRunningFlags()
        ' And binds tighter than Or, so this is (Spotify and not running) or (iTunes and not
        ' running); currentMediaApp must not be Nothing, since ToLower on Nothing throws. Example:
        ' "Spotify" with isSpotifyRunning False resets and reports.
        If (currentMediaApp.ToLower() = "spotify") And (Not isSpotifyRunning) Or (currentMediaApp.ToLower() = "itunes") And (Not isItunesRunning) Then
            ' The media program closed - Client has to know we have no running media 
            resetFlags()
            ' After resetFlags the message carries an empty name, 0, -1, -1 and "0", which tells
            ' the client nothing is playing.
            sendMediaTrackUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Leaves albumArtwork, artworkFormat and the running flags as they are.
    ''' </summary>
    Public Sub resetFlags()
        currentMediaApp = Nothing
        artistName = Nothing
        albumName = Nothing
        trackName = Nothing
        trackNumber = 0
        trackDuration = -1
        trackPosition = -1
        isMediaPlaying = False
        lastActiveMediaUpdateTime = Nothing
    End Sub

    ' Players should have a process command for all possible media control inputs
    Public Function processCommand(ByVal command As String)

        ' If no media program is running, return false
        If (getManagedMediaProgram() <> MEDIA_PROGRAM_TYPE.MEDIA_TYPE_OTHER) Then

            ' Only these three strings are accepted; any other command falls through to return
            ' False.
            Select Case command
                Case "PLAYPAUSE"
                    playPauseMediaTrack()
                    Return True
                Case "TRACKNEXT"
                    nextMediaTrack()
                    Return True
                Case "TRACKPREV"
                    previousMediaTrack()
                    Return True
            End Select


        End If

        Return False
    End Function

    ''' <summary>
    ''' Compares case-insensitively through ToLower; a Nothing app name counts as unsupported.
    ''' </summary>
    Public Function isMediaProgramSupported()
        ' If there is no media program supported, flag it

        If (currentMediaApp Is Nothing) Then
            Return False
        End If

        If currentMediaApp.ToLower() = "spotify" Or currentMediaApp.ToLower() = "itunes" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sets only currentMediaAppType and leaves currentMediaApp unchanged; a Nothing name throws at
    ''' ToLower.
    ''' </summary>
    Public Sub checkForMediaApplication(ByVal applicationName As String)

        If (applicationName.ToLower() = "spotify") Then
            currentMediaAppType = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY
        ElseIf (applicationName.ToLower() = "itunes") Then
            currentMediaAppType = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES
        Else
            currentMediaAppType = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_OTHER
        End If

    End Sub

    ''' <summary>
    ''' Only ever sets flags to True; clearing them is left to resetMediaRunningFlags.
    ''' </summary>
    Public Sub checkForMediaProcess(ByVal processName As String)
        If (processName.ToLower() = "spotify") Then
            isSpotifyRunning = True
        End If
        If (processName.ToLower() = "itunes") Then
            isItunesRunning = True
        End If
    End Sub


    ''' <summary>
    ''' An explicit currentMediaApp wins over the running flags; without one, Spotify is preferred
    ''' when both run. Example: currentMediaApp "iTunes" while only Spotify runs gives ITUNES, and
    ''' then iTunesApp returns Nothing, so commands do nothing.
    ''' </summary>
    Public Function getManagedMediaProgram()

        ' If media application is defined, return that
        If currentMediaApp Is Nothing Then
            If isSpotifyRunning Then
                Return MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY
            ElseIf isItunesRunning Then
                Return MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES
            End If
        Else
            If (currentMediaApp.ToLower() = "spotify") Then
                Return MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY
            ElseIf (currentMediaApp.ToLower() = "itunes") Then
                Return MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES
            End If
        End If

        Return MEDIA_PROGRAM_TYPE.MEDIA_TYPE_OTHER
    End Function

    ' Defualt provider for playPause request
    Public Function playPauseMediaTrack()
        ' Returns True in every branch; only the check in processCommand reports a missing player.
        Dim providedMedia As MEDIA_PROGRAM_TYPE = getManagedMediaProgram()
        If (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY) Then
            playPauseSpotify()
            ' Polls straight away so the new state reaches the client without waiting for the next
            ' cycle, provided the player already shows the change.
            pollMediaApp()
            Return True
        ElseIf (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES) Then
            playPauseItunes()
            pollMediaApp()
            Return True
        Else
            Return True
        End If
    End Function

    ' Defualt provider for next track request
    Public Function nextMediaTrack()
        ' Same dispatch pattern as playPauseMediaTrack, followed by an immediate poll.
        Dim providedMedia As MEDIA_PROGRAM_TYPE = getManagedMediaProgram()
        If (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY) Then
            nextTrackSpotify()
            pollMediaApp()
            Return True
        ElseIf (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES) Then
            nextTrackItunes()
            pollMediaApp()
            Return True
        Else
            Return True
        End If
    End Function

    ' Defualt provider for previous track request
    Public Function previousMediaTrack()
        ' Same dispatch pattern, using the previous-track action of the chosen player.
        Dim providedMedia As MEDIA_PROGRAM_TYPE = getManagedMediaProgram()
        If (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY) Then
            previousTrackSpotify()
            pollMediaApp()
            Return True
        ElseIf (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES) Then
            previousTrackItunes()
            pollMediaApp()
            Return True
        Else
            Return True
        End If
    End Function


    ' Gets the running Media Program and polls it for data
    Public Sub pollMediaApp()
        ' Called both by the polling thread and after each control command.
        Dim providedMedia As MEDIA_PROGRAM_TYPE = getManagedMediaProgram()
        If (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_SPOTIFY) Then
            pollSpotify()
        ElseIf (providedMedia = MEDIA_PROGRAM_TYPE.MEDIA_TYPE_ITUNES) Then
            pollItunes()
        Else
            ' not defined
        End If
    End Sub

    ' Set flags that help determine how stale certain data is
    Public Sub setIsMediaPlaying(ByVal isPlaying As Boolean)
        ' If the application has resumed play, update the timer
        If (isPlaying) Then
            lastActiveMediaUpdateTime = Now()
        End If

        isMediaPlaying = isPlaying
    End Sub

    ' Checks if the last active Media update time has been far too long
    Public Sub hasPauseTimedOut()
        ' Example: 11 seconds since the last active time clears the track fields and sends the
        ' empty track message. With the time at Nothing, the difference is always large.
        If (DateDiff(DateInterval.Second, lastActiveMediaUpdateTime, Now()) > 10) Then
            ' Timeout - Reset values
            resetFlags()
            sendMediaTrackUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Only reports whether more than 30 seconds have passed; it sends nothing itself.
    ''' </summary>
    Public Function forceTrackUpdate()
        ' Send Update information periodically
        Return (DateDiff(DateInterval.Second, lastActiveMediaUpdateTime, Now()) > 30)
    End Function

    Public Sub sendMediaTrackUpdate()
        Dim isPlaying As String = "0"
        If (isMediaPlaying) Then
            isPlaying = "1"
        End If

        ' The field order is fixed: tag, name, number, duration, position, then "1" or "0" for
        ' playing.
        sendDataToClient("MEDIATRACKUPDATE" & EORChar & trackName & EORChar & trackNumber & EORChar & trackDuration & EORChar & trackPosition & EORChar & isPlaying)
    End Sub

    Public Sub sendMediaAlbumUpdate(ByVal mediaAppName As String)

        Dim filename As String = ""

        ' Artwork is always re-encoded as JPEG, whatever artworkFormat says; without artwork the
        ' filename field stays empty.
        If (albumArtwork IsNot Nothing) Then

            Dim byteData As Byte() = Nothing
            ImageMod.setJPEGDataFromImage(albumArtwork, byteData)

            If (byteData.Length > 0) Then

                filename = "AlbumArtwork.jpg"
                ' The file event is raised before the album message that names the file.
                sendFile(byteData, filename)
            End If
        End If


        ' Nothing values for album or artist are concatenated as empty strings.
        sendDataToClient("MEDIAALBUMUPDATE" + EORChar + albumName + EORChar + artistName + EORChar + filename + EORChar + mediaAppName)
    End Sub


    ' Send a command to the client
    Public Sub sendDataToClient(ByVal command As String)
        RaiseEvent SendData(command)
    End Sub

    Public Sub sendFile(ByVal byteData As Byte(), ByVal filename As String)
        RaiseEvent sendFileToClient(byteData, filename)
    End Sub


    ' itunes specific functions
    Public Sub pollItunes()

        Dim trackUpdated As Boolean
        Dim albumUpdated As Boolean


        If iTunesApp() Is Nothing Then
            Exit Sub
        End If

        If iTunesApp.CurrentTrack Is Nothing Then
            Exit Sub
        End If

        Try
            ' Three triggers: a new name, a changed play state, or a position more than 6 s from
            ' the stored one. The stored position moves only on update, so while playing, reads of
            ' 43, 46 and 49 against a stored 40 send an update at 49 (9 > 6).
            If trackName <> iTunesApp.CurrentTrack.Name Or isMediaPlaying <> (iTunesApp.PlayerState = ITPlayerState.ITPlayerStatePlaying) Or Math.Abs(iTunesApp.PlayerPosition() - trackPosition) > 6 Then
                ' The fields are ordinal for the parse code on the java side
                'Writes the Track name, track number, length of track, and current position on track
                isMediaPlaying = (iTunesApp.PlayerState = ITPlayerState.ITPlayerStatePlaying)
                trackName = iTunesApp.CurrentTrack.Name
                trackNumber = iTunesApp.CurrentTrack.TrackNumber
                trackDuration = iTunesApp.CurrentTrack.Duration
                trackPosition = iTunesApp.PlayerPosition()
                trackUpdated = True

            End If
        Catch ex As Exception
            ' A failure in the comparison re-reads every field and forces a track update, so the
            ' client still gets fresh values. When iTunes fails again, this poll ends here and the
            ' next one tries again.
            Try
                isMediaPlaying = (iTunesApp.PlayerState = ITPlayerState.ITPlayerStatePlaying)
                trackName = iTunesApp.CurrentTrack.Name
                trackNumber = iTunesApp.CurrentTrack.TrackNumber
                trackDuration = iTunesApp.CurrentTrack.Duration
                trackPosition = iTunesApp.PlayerPosition()
                trackUpdated = True
            Catch retryEx As Exception
                Return
            End Try
        End Try


        ' Artist and album are compared separately from the track, so artwork is reloaded only
        ' when either one changes.
        If (artistName <> iTunesApp.CurrentTrack.Artist Or albumName <> iTunesApp.CurrentTrack.Album) Then

            artistName = iTunesApp.CurrentTrack.Artist
            albumName = iTunesApp.CurrentTrack.Album


            ' Get the iTunes artwork
            Dim iTA As IITArtworkCollection
            iTA = iTunesApp.CurrentTrack.Artwork

            If (iTA IsNot Nothing) Then

                If iTA.Count > 0 Then

                    Dim artwork As IITArtwork
                    ' The COM artwork collection is indexed from 1, so this is its first item.
                    artwork = iTA.Item(1)

                    If (artwork IsNot Nothing) Then
                        ' The artwork is written to a new temporary file and then loaded back as
                        ' an image.
                        Dim tempFileName As String = IO.Path.GetTempFileName()

                        artwork.SaveArtworkToFile(tempFileName)

                        ' Formats other than these three leave artworkFormat at its earlier value.
                        If (artwork.Format = ITArtworkFormat.ITArtworkFormatJPEG) Then
                            artworkFormat = "jpg"
                        ElseIf (artwork.Format = ITArtworkFormat.ITArtworkFormatPNG) Then
                            artworkFormat = "png"
                        ElseIf (artwork.Format = ITArtworkFormat.ITArtworkFormatBMP) Then
                            artworkFormat = "bmp"
                        End If

                        albumArtwork = Drawing.Image.FromFile(tempFileName)

                    End If

                End If
            End If

            albumUpdated = True

        End If


        ' The album update is sent before the track update when both change in one poll.
        If albumUpdated Then
            sendMediaAlbumUpdate("iTunes")
        End If

        If trackUpdated Then
            sendMediaTrackUpdate()
        End If

        If (albumUpdated Or trackUpdated) Then
            lastActiveMediaUpdateTime = Nothing
        End If


    End Sub

    Public Sub playPauseItunes()
        If iTunesApp() IsNot Nothing Then
            iTunesApp.PlayPause()
        End If
    End Sub

    Public Sub nextTrackItunes()
        If iTunesApp() IsNot Nothing Then
            iTunesApp.NextTrack()
        End If
    End Sub


    Public Sub previousTrackItunes()
        If iTunesApp() IsNot Nothing Then
            iTunesApp.PreviousTrack()
        End If
    End Sub


    ''' <summary>
    ''' The running-flag check comes before the cache, so Nothing is returned while iTunes is not
    ''' running even if an object is cached.
    ''' </summary>
    Private Function iTunesApp() As iTunesLib.iTunesApp

        ' Start media application if needed
        If Not isItunesRunning Then
            Return Nothing
        End If

        If iTunesObject Is Nothing Then
            iTunesObject = createiTunesObject()

        End If

        Return iTunesObject
    End Function

    Private Function createiTunesObject()
        Try
            ' The type is looked up by this COM class ID and instantiated; any failure shows a
            ' message box and the function returns Nothing.
            Dim iTunesGuid As New Guid("DC0C2640-1415-4644-875C-6F4D769839BA")
            Dim iTunesType As Type
            iTunesType = Type.GetTypeFromCLSID(iTunesGuid)
            Return CType(Activator.CreateInstance(iTunesType), iTunesLib.iTunesApp)

        Catch ex As Exception
            MsgBox("Problem with iTunes" + vbCrLf + ex.Message)
        End Try

        Return Nothing
    End Function


    ' Spotify Specific Calls

    Public Sub pollSpotify()

        Dim trackUpdated As Boolean
        Dim albumUpdated As Boolean

        If spotifyApp() Is Nothing Then
            Exit Sub
        End If


        If spotifyMusicHandler Is Nothing Then
            Exit Sub
        End If

        ' Update runs before the current track, position and play state are read below.
        spotifyApp.Update()

        Dim mySpotifyTrack As SpotifyAPI.SpotifyLocalAPI.Track = spotifyMusicHandler.GetCurrentTrack()

        If mySpotifyTrack Is Nothing Then
            Exit Sub
        End If

        ' Uses the same three triggers and 6-second drift threshold as pollItunes.
        If trackName <> mySpotifyTrack.GetTrackName() Or isMediaPlaying <> spotifyMusicHandler.IsPlaying() Or Math.Abs(spotifyMusicHandler.GetTrackPosition() - trackPosition) > 6 Then
            ' The fields are ordinal for the parse code on the java side
            'Writes the Track name, track number, length of track, and current position on track

            isMediaPlaying = spotifyMusicHandler.IsPlaying()
            trackName = mySpotifyTrack.GetTrackName()
            ' The track number is not read from Spotify, so it is always sent as 0.
            trackNumber = 0
            trackDuration = mySpotifyTrack.GetLength()
            trackPosition = spotifyMusicHandler.GetTrackPosition()
            trackUpdated = True
        End If


        If (artistName <> mySpotifyTrack.GetArtistName() Or albumName <> mySpotifyTrack.GetAlbumName()) Then

            artistName = mySpotifyTrack.GetArtistName()
            albumName = mySpotifyTrack.GetAlbumName()
            ' Uses the 640 size of the album art; the format is recorded as "jpg".
            albumArtwork = New Bitmap(mySpotifyTrack.GetAlbumArt(AlbumArtSize.SIZE_640))
            artworkFormat = "jpg"

            albumUpdated = True

        End If

        If albumUpdated Then
            sendMediaAlbumUpdate("Spotify")
        End If

        If trackUpdated Then
            sendMediaTrackUpdate()
        End If


        If (albumUpdated Or trackUpdated) Then
            lastActiveMediaUpdateTime = Nothing
        End If
    End Sub

    Public Sub playPauseSpotify()
        If spotifyApp() Is Nothing Then
            Exit Sub
        End If


        If spotifyMusicHandler Is Nothing Then
            Exit Sub
        End If

        ' Play and pause are chosen from the current state, so one command toggles playback.
        If spotifyMusicHandler.IsPlaying() Then
            spotifyMusicHandler.Pause()
        Else
            spotifyMusicHandler.Play()
        End If

    End Sub


    Public Sub nextTrackSpotify()
        If spotifyApp() Is Nothing Then
            Exit Sub
        End If


        If spotifyMusicHandler Is Nothing Then
            Exit Sub
        End If


        spotifyMusicHandler.Skip()

    End Sub

    Public Sub previousTrackSpotify()

        If spotifyApp() Is Nothing Then
            Exit Sub
        End If


        If spotifyMusicHandler Is Nothing Then
            Exit Sub
        End If

        spotifyMusicHandler.Previous()

    End Sub

    Private Function spotifyApp() As SpotifyLocalAPIClass

        ' Start media application if needed
        If Not isSpotifyRunning Then
            Return Nothing
        End If


        If spotifyObject Is Nothing Then

            ' A failed creation returns Nothing without trying to connect.
            spotifyObject = createSpotifyObject()
            If spotifyObject Is Nothing Then Return Nothing

            ' If Connect fails, the object is dropped, so the next call creates and connects a new
            ' one, for example once Spotify has finished starting.
            Dim success As Boolean = spotifyObject.Connect()

            If success Then
                spotifyMusicHandler = spotifyObject.GetMusicHandler()
                spotifyEventHandler = spotifyObject.GetEventHandler()
            Else
                ' Dropping the object means the next call creates and connects a new one, for
                ' example once Spotify has finished starting.
                spotifyObject = Nothing
                Return Nothing
            End If

        End If


        Return spotifyObject
    End Function

    Private Function createSpotifyObject() As SpotifyLocalAPIClass
        Try
            Return New SpotifyLocalAPI.SpotifyLocalAPIClass()
        Catch ex As Exception
            MsgBox("Problem with Spotify" + vbCrLf + ex.Message)
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Matches processes by name only. Any exception clears both flags, so neither player is polled
    ''' until a later scan succeeds.
    ''' </summary>
    Public Sub checkMediaAppRunning()

        Dim processes() As Process

        Try
            processes = Process.GetProcessesByName("iTunes")

            If processes.Length > 0 Then
                isItunesRunning = True
            Else
                isItunesRunning = False
            End If

            ' Check for spotify
            processes = Process.GetProcessesByName("Spotify")

            If processes.Length > 0 Then
                isSpotifyRunning = True
            Else
                isSpotifyRunning = False
            End If

        Catch ex As Exception
            isItunesRunning = False
            isSpotifyRunning = False
        End Try

    End Sub

End Class
