' Stand-in for the MP3 player library (Media.MP3Player), which no package registry here serves.
' The machine has no sound device, so the player only records what it was told.

Namespace Global.Media

    ''' <summary>
    ''' Plays one MP3 file at a time, optionally looping, with a mute switch. Silent.
    ''' </summary>
    Public Class MP3Player

        Private _fileName As String
        Private _looping As Boolean
        Private _playing As Boolean
        Private _muteAll As Boolean

        ''' <summary>
        ''' Loads a file, ready for Play.
        ''' </summary>
        Public Sub Open(ByVal fileName As String)
            _fileName = fileName
            _playing = False
        End Sub

        Public Sub Play()
            _playing = _fileName IsNot Nothing
        End Sub

        ''' <summary>
        ''' Stops and releases the loaded file.
        ''' </summary>
        Public Sub Close()
            _playing = False
            _fileName = Nothing
        End Sub

        ''' <summary>
        ''' Whether the track starts again when it ends.
        ''' </summary>
        Public Property Looping() As Boolean
            Get
                Return _looping
            End Get
            Set(ByVal value As Boolean)
                _looping = value
            End Set
        End Property

        ''' <summary>
        ''' Silences the player without stopping it.
        ''' </summary>
        Public Property MuteAll() As Boolean
            Get
                Return _muteAll
            End Get
            Set(ByVal value As Boolean)
                _muteAll = value
            End Set
        End Property
    End Class

End Namespace
