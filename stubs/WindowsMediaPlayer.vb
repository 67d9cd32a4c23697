' Stand-in for Windows Media Player's ActiveX control (AxWMPLib / WMPLib), which needs COM and
' does not exist here. It is a simulated player: it draws no video and plays no sound, but it opens
' the file, runs the position with real time and raises the control's play-state changes.
' A media lasts its file size at the VCD rate of 176,400 bytes a second; its video is 352x240.
Imports System.ComponentModel
Imports System.IO

Namespace WMPLib
    Public Enum WMPPlayState
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
    End Enum

    Public Interface IWMPControls3
        Sub play()
        Sub pause()
        Sub [stop]()
        Property currentPosition As Double
        ReadOnly Property currentPositionString As String
        ReadOnly Property audioLanguageCount As Integer
        Property currentAudioLanguageIndex As Integer
    End Interface

    Public Class WMPMedia
        Public Property duration As Double
        Public Property imageSourceWidth As Integer = 352
        Public Property imageSourceHeight As Integer = 240
    End Class

    Public Class WMPSettings
        Public Property volume As Integer = 50
    End Class
End Namespace

Namespace AxWMPLib
    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize, WMPLib.IWMPControls3

        Public Const BytesPerSecond As Double = 176400
        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        Public Property OcxState As AxHost.State
        Public ReadOnly Property settings As New WMPLib.WMPSettings
        Public ReadOnly Property playState As WMPLib.WMPPlayState
        Public ReadOnly Property currentMedia As WMPLib.WMPMedia
        Private mURL As String = ""
        Private startPending As Boolean
        Private positionBase As Double
        Private ReadOnly clock As New Stopwatch
        Private WithEvents ticker As New Timer With {.Interval = 100}

        Public Sub New()
            BackColor = Drawing.Color.Black
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls3
            Get
                Return Me
            End Get
        End Property

        ''' <summary>A Windows path is read with "\" as the separator. Clearing it closes the media.</summary>
        Public Property URL As String
            Get
                Return mURL
            End Get
            Set(ByVal value As String)
                Dim wasOpen As Boolean = mURL <> ""
                clock.Reset() : positionBase = 0 : startPending = False
                mURL = If(value, "")
                _currentMedia = Nothing
                ' A media opened here waits for play; the real control starts it at once while
                ' settings.autoStart is true, which is its default.
                If mURL <> "" Then
                    Dim file As New FileInfo(mURL.Replace("\"c, "/"c))
                    If file.Exists Then _currentMedia = New WMPLib.WMPMedia With {.duration = file.Length / BytesPerSecond}
                End If
                If wasOpen And mURL = "" Then SetState(WMPLib.WMPPlayState.wmppsReady)
            End Set
        End Property

        Private Sub SetState(ByVal state As WMPLib.WMPPlayState)
            _playState = state
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
        End Sub

        ''' <summary>From paused it plays on at once; a new media starts from the message loop.</summary>
        Public Sub play() Implements WMPLib.IWMPControls3.play
            If _currentMedia Is Nothing Then Exit Sub
            If _playState = WMPLib.WMPPlayState.wmppsPaused Then
                clock.Start() : ticker.Start()
                SetState(WMPLib.WMPPlayState.wmppsPlaying)
            ElseIf _playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                startPending = True
                ticker.Stop() : ticker.Start()
            End If
        End Sub

        Public Sub pause() Implements WMPLib.IWMPControls3.pause
            If _playState <> WMPLib.WMPPlayState.wmppsPlaying Then Exit Sub
            clock.Stop()
            SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]() Implements WMPLib.IWMPControls3.stop
            startPending = False
            If _playState <> WMPLib.WMPPlayState.wmppsPlaying And _playState <> WMPLib.WMPPlayState.wmppsPaused Then Exit Sub
            clock.Reset() : positionBase = 0
            SetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        Public Property currentPosition As Double Implements WMPLib.IWMPControls3.currentPosition
            Get
                Return positionBase + clock.Elapsed.TotalSeconds
            End Get
            Set(ByVal value As Double)
                If _currentMedia Is Nothing Then Exit Property
                positionBase = Math.Max(0, Math.Min(value, _currentMedia.duration))
                If clock.IsRunning Then clock.Restart() Else clock.Reset()
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String Implements WMPLib.IWMPControls3.currentPositionString
            Get
                Dim seconds As Integer = Math.Floor(currentPosition)
                Return (seconds \ 60).ToString("00") & ":" & (seconds Mod 60).ToString("00")
            End Get
        End Property

        Public ReadOnly Property audioLanguageCount As Integer Implements WMPLib.IWMPControls3.audioLanguageCount
            Get
                ' Always 2 here, whatever file is open; the real control reports the number of
                ' audio languages the open media has.
                Return 2
            End Get
        End Property

        Public Property currentAudioLanguageIndex As Integer = 1 Implements WMPLib.IWMPControls3.currentAudioLanguageIndex

        ''' <summary>Starts a pending media, and ends the media when its position reaches the duration.</summary>
        Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
            If startPending Then
                ' Opening takes a tick, as a real player takes a while to open a media.
                startPending = False
                SetState(WMPLib.WMPPlayState.wmppsTransitioning)
            ElseIf _playState = WMPLib.WMPPlayState.wmppsTransitioning Then
                clock.Start()
                SetState(WMPLib.WMPPlayState.wmppsPlaying)
            ElseIf _playState = WMPLib.WMPPlayState.wmppsPlaying AndAlso currentPosition >= _currentMedia.duration Then
                clock.Stop()
                SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
                If _currentMedia Is Nothing Then Exit Sub
                If currentPosition < _currentMedia.duration Then
                    clock.Start()
                    SetState(WMPLib.WMPPlayState.wmppsPlaying)
                Else
                    clock.Reset() : positionBase = 0
                    SetState(WMPLib.WMPPlayState.wmppsStopped)
                End If
            ElseIf _playState <> WMPLib.WMPPlayState.wmppsPlaying Then
                ticker.Stop()
            End If
        End Sub
    End Class
End Namespace
