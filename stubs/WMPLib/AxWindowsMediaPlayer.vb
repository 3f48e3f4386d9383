' Stand-in for Windows Media Player's ActiveX control (AxWMPLib), which these machines lack: a plain
' control, with no picture or sound, that plays the items of its playlist by the clock. Its events
' come on the UI thread, as the real control's do.
Namespace AxWMPLib

    ''' <summary>
    ''' Empty here, while the interop class carries the new item in a pdispMedia field.
    ''' </summary>
    Public Class _WMPOCXEvents_CurrentItemChangeEvent
    End Class

    ''' <summary>
    ''' Empty here, while the interop class passes the new state in a newState field, so a handler
    ''' of this stub has to read playState instead.
    ''' </summary>
    Public Class _WMPOCXEvents_PlayStateChangeEvent
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize, IWMPControls, IWMPSettings

        Public Event CurrentItemChange(sender As Object, e As _WMPOCXEvents_CurrentItemChangeEvent)
        Public Event PlayStateChange(sender As Object, e As _WMPOCXEvents_PlayStateChangeEvent)

        Private WithEvents clock As New Timer With {.Interval = 50}
        Private ReadOnly watch As New Stopwatch
        Private playlist As IWMPPlaylist
        Private index As Integer
        Private state As WMPPlayState = WMPPlayState.wmppsStopped
        ' The position when the watch was last restarted, and the speed it has run at since.
        Private position As Double
        Private speed As Double = 1
        Private autoPlay As Boolean = True

        Public Sub New()
            BackColor = Drawing.Color.Black
        End Sub

        ''' <summary>
        ''' OcxState and the fullScreen property below only store their value, and nothing here
        ''' reads them back, whereas the real control applies them.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property fullScreen As Boolean

        Public ReadOnly Property Ctlcontrols As IWMPControls
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property settings As IWMPSettings
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return state
            End Get
        End Property

        Public Property currentPlaylist As IWMPPlaylist
            Get
                Return playlist
            End Get
            Set(value As IWMPPlaylist)
                [stop]()
                playlist = value
                index = 0
                If autoPlay Then play()
            End Set
        End Property

        Public Function newPlaylist(bstrName As String, bstrURL As String) As IWMPPlaylist
            Return New Playlist(bstrName, bstrURL)
        End Function

        Private Property currentItem As IWMPMedia Implements IWMPControls.currentItem
            Get
                Return If(playlist Is Nothing OrElse playlist.count = 0, Nothing, playlist(index))
            End Get
            Set(value As IWMPMedia)
                For k = 0 To playlist.count - 1
                    If playlist(k) Is value AndAlso k <> index Then MoveTo(k)
                Next
            End Set
        End Property

        Private Property currentPosition As Double Implements IWMPControls.currentPosition
            Get
                If state = WMPPlayState.wmppsPlaying Then Return position + watch.Elapsed.TotalSeconds * speed
                Return position
            End Get
            Set(value As Double)
                position = value
                watch.Restart()
            End Set
        End Property

        Private Property rate As Double Implements IWMPSettings.rate
            Get
                Return speed
            End Get
            Set(value As Double)
                currentPosition = currentPosition
                speed = value
            End Set
        End Property

        Private Property autoStart As Boolean Implements IWMPSettings.autoStart
            Get
                Return autoPlay
            End Get
            Set(value As Boolean)
                autoPlay = value
            End Set
        End Property

        Private Sub play() Implements IWMPControls.play
            If currentItem IsNot Nothing Then SetState(WMPPlayState.wmppsPlaying)
        End Sub

        Private Sub [stop]() Implements IWMPControls.stop
            SetState(WMPPlayState.wmppsStopped)
            currentPosition = 0
        End Sub

        Private Sub [next]() Implements IWMPControls.next
            If playlist IsNot Nothing AndAlso index < playlist.count - 1 Then MoveTo(index + 1)
        End Sub

        ' Makes item k current from its start; a playing player goes on playing it.
        Private Sub MoveTo(k As Integer)
            Dim playing = state <> WMPPlayState.wmppsStopped
            If playing Then SetState(WMPPlayState.wmppsTransitioning)
            index = k
            currentPosition = 0
            RaiseEvent CurrentItemChange(Me, New _WMPOCXEvents_CurrentItemChangeEvent)
            If playing Then SetState(WMPPlayState.wmppsPlaying)
        End Sub

        Private Sub SetState(value As WMPPlayState)
            If value = state Then Return
            currentPosition = currentPosition
            state = value
            clock.Enabled = value = WMPPlayState.wmppsPlaying
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent)
        End Sub

        ' An item with a duration ends there: the next item plays from its start, or after the last
        ' one the player stops. An item of duration 0 plays until something moves it on.
        Private Sub clock_Tick(sender As Object, e As EventArgs) Handles clock.Tick
            Dim length = currentItem.duration
            If length <= 0 OrElse currentPosition < length Then Return
            SetState(WMPPlayState.wmppsMediaEnded)
            If index < playlist.count - 1 Then
                MoveTo(index + 1)
            Else
                [stop]()
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then clock.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
