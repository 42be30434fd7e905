' Stands in for the iTunes COM type library (iTunesLib): only the interfaces and enums that
' clsMediaInterface uses. There is no class to create, because iTunes is activated by class id
' through COM, which cannot run here.

Namespace iTunesLib

    Public Enum ITPlayerState
        ITPlayerStateStopped = 0
        ITPlayerStatePlaying = 1
        ITPlayerStateFastForward = 2
        ITPlayerStateRewind = 3
    End Enum

    Public Enum ITArtworkFormat
        ITArtworkFormatUnknown = 0
        ITArtworkFormatJPEG = 1
        ITArtworkFormatPNG = 2
        ITArtworkFormatBMP = 3
    End Enum

    ''' <summary>
    ''' The player. An interface, so it can be the type of a WithEvents field.
    ''' </summary>
    Public Interface iTunesApp
        ReadOnly Property CurrentTrack() As IITTrack
        ReadOnly Property PlayerState() As ITPlayerState
        ''' <summary>
        ''' Seconds into the current track.
        ''' </summary>
        ReadOnly Property PlayerPosition() As Integer
        Sub PlayPause()
        Sub NextTrack()
        Sub PreviousTrack()
    End Interface

    Public Interface IITTrack
        ReadOnly Property Name() As String
        ReadOnly Property TrackNumber() As Integer
        ''' <summary>
        ''' Length of the track in seconds.
        ''' </summary>
        ReadOnly Property Duration() As Integer
        ReadOnly Property Artist() As String
        ReadOnly Property Album() As String
        ReadOnly Property Artwork() As IITArtworkCollection
    End Interface

    ''' <summary>
    ''' Indexed from 1.
    ''' </summary>
    Public Interface IITArtworkCollection
        ReadOnly Property Count() As Integer
        Default ReadOnly Property Item(ByVal index As Integer) As IITArtwork
    End Interface

    Public Interface IITArtwork
        Sub SaveArtworkToFile(ByVal filePath As String)
        ReadOnly Property Format() As ITArtworkFormat
    End Interface

End Namespace
