' Stand-in for the Windows Media Player interop library (WMPLib: WindowsMediaPlayer,
' WindowsMediaPlayerClass, IWMPControls), which has no COM server here. The machine has no sound
' device, so the player only records its URL and whether it was told to play.

Namespace Global.WMPLib

    ''' <summary>
    ''' A media player: URL names the media, controls starts and stops it. Silent.
    ''' </summary>
    Public Class WindowsMediaPlayer

        Private _url As String = String.Empty
        Private ReadOnly _controls As New PlayerControls()

        Public Property URL() As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                _url = value
            End Set
        End Property

        Public ReadOnly Property controls() As IWMPControls
            Get
                Return _controls
            End Get
        End Property

        ''' <summary>
        ''' The transport controls; they record whether the player is playing.
        ''' </summary>
        Private NotInheritable Class PlayerControls
            Implements IWMPControls

            Private _playing As Boolean

            Public Sub play() Implements IWMPControls.play
                _playing = True
            End Sub

            Public Sub [stop]() Implements IWMPControls.stop
                _playing = False
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' The class name under which the interop library lets the player be created.
    ''' </summary>
    Public Class WindowsMediaPlayerClass
        Inherits WindowsMediaPlayer
    End Class

    ''' <summary>
    ''' Starts and stops the player's media.
    ''' </summary>
    Public Interface IWMPControls
        Sub play()
        Sub [stop]()
    End Interface

End Namespace
