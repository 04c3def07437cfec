' Stand-in for the Windows Media Player ActiveX control (AxWMPLib / WMPLib), a COM host and renderer
' that this machine cannot have. It holds only what frmPlayer calls: the loaded media, whose duration
' TagLibSharp reads from the mp3 file, the play state, a position that moves on with real time while
' playing, and the volume and balance settings. It makes no sound and draws no visualization.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
    End Enum

    Public Class WMPMedia
        ''' <summary>Length of the media in seconds; 0 for a file that could not be read.</summary>
        Public ReadOnly Property duration As Double

        Friend Sub New(ByVal seconds As Double)
            duration = seconds
        End Sub
    End Class

    Public Class WMPSettings
        Public Property volume As Integer
        Public Property balance As Integer
    End Class

    Public Class WMPControls

        ' The position is startPosition plus the time the clock has run; the clock runs while playing.
        Private ReadOnly clock As New Diagnostics.Stopwatch()
        Private startPosition As Double
        Private state As WMPPlayState = WMPPlayState.wmppsStopped
        Friend media As WMPMedia

        Friend Sub Load(ByVal newMedia As WMPMedia)
            media = newMedia
            [stop]()
            play()
        End Sub

        Public Sub play()
            If media Is Nothing Then Exit Sub
            state = WMPPlayState.wmppsPlaying
            clock.Start()
        End Sub

        Public Sub pause()
            If media Is Nothing Then Exit Sub
            startPosition = currentPosition
            clock.Reset()
            state = WMPPlayState.wmppsPaused
        End Sub

        Public Sub [stop]()
            clock.Reset()
            startPosition = 0
            state = WMPPlayState.wmppsStopped
        End Sub

        ''' <summary>A playing media that has reached its end is stopped, at position 0.</summary>
        Friend ReadOnly Property playState As WMPPlayState
            Get
                If state = WMPPlayState.wmppsPlaying AndAlso startPosition + clock.Elapsed.TotalSeconds >= media.duration Then [stop]()
                Return state
            End Get
        End Property

        ''' <summary>Seconds from the start.</summary>
        Public Property currentPosition As Double
            Get
                If playState = WMPPlayState.wmppsStopped Then Return startPosition
                Return startPosition + clock.Elapsed.TotalSeconds
            End Get
            Set(ByVal value As Double)
                startPosition = value
                If clock.IsRunning Then clock.Restart()
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String
            Get
                Dim seconds As Integer = CInt(Math.Floor(currentPosition))
                Return String.Format("{0:00}:{1:00}", seconds \ 60, seconds Mod 60)
            End Get
        End Property

    End Class

End Namespace

Namespace AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private mediaUrl As String = ""

        ''' <summary>The ActiveX control's saved state: kept, not used.</summary>
        Public Property OcxState As AxHost.State
        Public ReadOnly Property Ctlcontrols As New WMPLib.WMPControls()
        Public ReadOnly Property settings As New WMPLib.WMPSettings()

        ''' <summary>Setting it loads the media at that path and starts playing it from 0; "" unloads it.</summary>
        Public Property URL As String
            Get
                Return mediaUrl
            End Get
            Set(ByVal value As String)
                mediaUrl = value
                Ctlcontrols.Load(If(value = "", Nothing, New WMPLib.WMPMedia(ReadDuration(value))))
            End Set
        End Property

        ''' <summary>Nothing while the URL is empty.</summary>
        Public ReadOnly Property currentMedia As WMPLib.WMPMedia
            Get
                Return Ctlcontrols.media
            End Get
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return Ctlcontrols.playState
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Shared Function ReadDuration(ByVal path As String) As Double
            Try
                Using file As TagLib.File = TagLib.File.Create(path)
                    Return file.Properties.Duration.TotalSeconds
                End Using
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class

End Namespace
