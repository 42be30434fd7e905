' Stands in for the library that talks to the Spotify desktop program (SpotifyAPI.SpotifyLocalAPI).
' There is no Spotify here, so the player is simulated: it plays a list of tracks read from the
' text file named by the environment variable TALLATOR_SPOTIFY_TRACKS, one track a line as
' name|artist|album|length in seconds.

Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace SpotifyAPI.SpotifyLocalAPI

    Public Enum AlbumArtSize
        SIZE_160
        SIZE_320
        SIZE_640
    End Enum

    Public Class SpotifyLocalAPIClass

        ''' <summary>
        ''' Loads the track list the first time. False when the variable or the file is missing,
        ''' or the file holds no track.
        ''' </summary>
        Public Function Connect() As Boolean
            Return SpotifyPlayer.load()
        End Function

        ''' <summary>
        ''' Takes the time played since the last call into the stored position.
        ''' </summary>
        Public Sub Update()
            SpotifyPlayer.update()
        End Sub

        Public Function GetMusicHandler() As SpotifyMusicHandler
            Return New SpotifyMusicHandler()
        End Function

        Public Function GetEventHandler() As SpotifyEventHandler
            Return New SpotifyEventHandler()
        End Function
    End Class

    Public Class SpotifyMusicHandler

        Public Function GetCurrentTrack() As Track
            Return SpotifyPlayer.currentTrack()
        End Function

        Public Function IsPlaying() As Boolean
            Return SpotifyPlayer.isPlaying()
        End Function

        ''' <summary>
        ''' Seconds into the current track.
        ''' </summary>
        Public Function GetTrackPosition() As Double
            Return SpotifyPlayer.position()
        End Function

        Public Sub Play()
            SpotifyPlayer.setPlaying(True)
        End Sub

        Public Sub Pause()
            SpotifyPlayer.setPlaying(False)
        End Sub

        Public Sub Skip()
            SpotifyPlayer.moveTrack(1)
        End Sub

        Public Sub Previous()
            SpotifyPlayer.moveTrack(-1)
        End Sub
    End Class

    Public Class SpotifyEventHandler
    End Class

    Public Class Track
        Private trackName As String
        Private artistName As String
        Private albumName As String
        Private length As Integer

        Friend Sub New(ByVal trackName As String, ByVal artistName As String, ByVal albumName As String, ByVal length As Integer)
            Me.trackName = trackName
            Me.artistName = artistName
            Me.albumName = albumName
            Me.length = length
        End Sub

        Public Function GetTrackName() As String
            Return trackName
        End Function

        Public Function GetArtistName() As String
            Return artistName
        End Function

        Public Function GetAlbumName() As String
            Return albumName
        End Function

        ''' <summary>
        ''' Length in seconds.
        ''' </summary>
        Public Function GetLength() As Integer
            Return length
        End Function

        ''' <summary>
        ''' A blank white square placeholder of the size asked.
        ''' </summary>
        Public Function GetAlbumArt(ByVal size As AlbumArtSize) As Bitmap
            Dim pixels As Integer = 640
            If size = AlbumArtSize.SIZE_160 Then
                pixels = 160
            ElseIf size = AlbumArtSize.SIZE_320 Then
                pixels = 320
            End If
            Dim art As New Bitmap(pixels, pixels)
            Using g As Graphics = Graphics.FromImage(art)
                g.Clear(Color.White)
            End Using
            Return art
        End Function
    End Class

    ''' <summary>
    ''' The one player of this process, shared by every SpotifyLocalAPIClass and handler. Starts on
    ''' the first track, paused.
    ''' </summary>
    Friend Class SpotifyPlayer
        Private Shared lockObject As New Object
        Private Shared tracks As New List(Of Track)
        Private Shared trackIndex As Integer
        Private Shared playing As Boolean
        ' Seconds played up to playStart; while playing, the time since playStart is added.
        Private Shared storedPosition As Double
        Private Shared playStart As Date

        Public Shared Function load() As Boolean
            SyncLock lockObject
                If tracks.Count > 0 Then
                    Return True
                End If

                Dim fileName As String = Environment.GetEnvironmentVariable("TALLATOR_SPOTIFY_TRACKS")
                If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then
                    Return False
                End If

                For Each line As String In File.ReadAllLines(fileName, Encoding.UTF8)
                    Dim fields() As String = line.Split("|"c)
                    If fields.Length >= 4 Then
                        Dim length As Double = 0
                        Double.TryParse(fields(3).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, length)
                        tracks.Add(New Track(fields(0).Trim(), fields(1).Trim(), fields(2).Trim(), CInt(length)))
                    End If
                Next

                trackIndex = 0
                playing = False
                storedPosition = 0
                Return tracks.Count > 0
            End SyncLock
        End Function

        Public Shared Function currentTrack() As Track
            SyncLock lockObject
                If tracks.Count = 0 Then
                    Return Nothing
                End If
                Return tracks(trackIndex)
            End SyncLock
        End Function

        Public Shared Function isPlaying() As Boolean
            SyncLock lockObject
                Return playing
            End SyncLock
        End Function

        Public Shared Function position() As Double
            SyncLock lockObject
                Return currentPosition()
            End SyncLock
        End Function

        Public Shared Sub update()
            SyncLock lockObject
                storedPosition = currentPosition()
                playStart = Date.UtcNow
            End SyncLock
        End Sub

        Public Shared Sub setPlaying(ByVal isPlaying As Boolean)
            SyncLock lockObject
                storedPosition = currentPosition()
                playStart = Date.UtcNow
                playing = isPlaying
            End SyncLock
        End Sub

        ''' <summary>
        ''' Moves by step tracks, wrapping at either end, and starts the new track from 0.
        ''' </summary>
        Public Shared Sub moveTrack(ByVal stepBy As Integer)
            SyncLock lockObject
                If tracks.Count = 0 Then
                    Return
                End If
                trackIndex = (trackIndex + stepBy + tracks.Count) Mod tracks.Count
                storedPosition = 0
                playStart = Date.UtcNow
            End SyncLock
        End Sub

        ' Caller holds the lock.
        Private Shared Function currentPosition() As Double
            If tracks.Count = 0 Then
                Return 0
            End If
            Dim pos As Double = storedPosition
            If playing Then
                pos += (Date.UtcNow - playStart).TotalSeconds
            End If
            Return Math.Min(pos, tracks(trackIndex).GetLength())
        End Function
    End Class

End Namespace
