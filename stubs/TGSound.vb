' Stand-in for the TrayGames Ogg player (TG.Sound: OggPlayManager, OggPlayEventArgs), which no
' package registry here serves. The machine has no sound device, so playing only records which
' file each play id holds; nothing is heard.

Namespace Global.TG.Sound

    ''' <summary>
    ''' Plays Ogg files under caller-chosen play ids and reports each playback's end through
    ''' PlayOggFileResult.
    ''' </summary>
    Public Class OggPlayManager

        ''' <summary>
        ''' The sample size of the output buffer.
        ''' </summary>
        Public Enum SampleSize
            Bits8 = 0
            Bits16 = 1
        End Enum

        ' The file each play id is playing; a stopped id has no entry.
        Private ReadOnly _playing As New Dictionary(Of Integer, String)

        ''' <summary>
        ''' Raised when a playback ends. A file that cannot be read ends at once with Success False.
        ''' </summary>
        Public Event PlayOggFileResult As EventHandler(Of OggPlayEventArgs)

        ''' <summary>
        ''' owner is the window the sound device would be bound to; with no device, the settings
        ''' change nothing.
        ''' </summary>
        Public Sub New(ByVal owner As System.Windows.Forms.Control, ByVal globalFocus As Boolean, ByVal sampleSize As SampleSize)
        End Sub

        Public Sub PlayOggFile(ByVal fileName As String, ByVal playId As Integer)
            If Not System.IO.File.Exists(fileName) Then
                RaiseEvent PlayOggFileResult(Me, New OggPlayEventArgs(False, fileName, playId))
                Exit Sub
            End If
            ' Silent: the track "plays" until it is stopped, as there is no device to finish on.
            _playing(playId) = fileName
        End Sub

        Public Sub StopOggFile(ByVal playId As Integer)
            _playing.Remove(playId)
        End Sub
    End Class

    ''' <summary>
    ''' The outcome of one playback: whether it succeeded, and the file and play id it ran under.
    ''' </summary>
    Public Class OggPlayEventArgs
        Inherits EventArgs

        Private ReadOnly _success As Boolean
        Private ReadOnly _fileName As String
        Private ReadOnly _playId As Integer

        Public Sub New(ByVal success As Boolean, ByVal fileName As String, ByVal playId As Integer)
            _success = success
            _fileName = fileName
            _playId = playId
        End Sub

        Public ReadOnly Property Success() As Boolean
            Get
                Return _success
            End Get
        End Property

        Public ReadOnly Property FileName() As String
            Get
                Return _fileName
            End Get
        End Property

        Public ReadOnly Property PlayId() As Integer
            Get
                Return _playId
            End Get
        End Property
    End Class

End Namespace
