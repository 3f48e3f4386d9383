' Stand-in for Windows Media Player's type library (WMPLib), which these machines lack. It holds
' only what SceneMax calls: playlists read from the <media src="..."/> entries of a .wpl file, each
' src resolved against the playlist's folder, and media whose duration TagLibSharp reads from the file.
Namespace WMPLib

    ''' <summary>
    ''' Only four states exist here; the real enum also has paused, buffering, ready and others, so
    ''' those values never appear from this player.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsStopped = 1
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
    End Enum

    ''' <summary>
    ''' These interfaces carry only a few of the real library's members, so code calling any other
    ''' member does not compile against this stub.
    ''' </summary>
    Public Interface IWMPMedia
        ReadOnly Property sourceURL As String
        ReadOnly Property name As String
        ReadOnly Property duration As Double
        ReadOnly Property durationString As String
    End Interface

    Public Interface IWMPPlaylist
        ReadOnly Property count As Integer
        ReadOnly Property name As String
        Default ReadOnly Property Item(lIndex As Integer) As IWMPMedia
    End Interface

    Public Interface IWMPSettings
        Property rate As Double
        Property autoStart As Boolean
    End Interface

    Public Interface IWMPControls
        Property currentItem As IWMPMedia
        Property currentPosition As Double
        Sub play()
        Sub [stop]()
        Sub [next]()
    End Interface

    Friend Class Media
        Implements IWMPMedia

        Private ReadOnly path As String
        Private ReadOnly seconds As Double

        Public Sub New(src As String)
            path = src
            Try
                Using file = TagLib.File.Create(src)
                    seconds = file.Properties.Duration.TotalSeconds
                End Using
            Catch ex As Exception
                ' A file that gives no duration (a photo, or a format TagLibSharp can't read) has 0.
            End Try
        End Sub

        Public ReadOnly Property sourceURL As String Implements IWMPMedia.sourceURL
            Get
                Return path
            End Get
        End Property

        Public ReadOnly Property name As String Implements IWMPMedia.name
            Get
                Return IO.Path.GetFileNameWithoutExtension(path)
            End Get
        End Property

        Public ReadOnly Property duration As Double Implements IWMPMedia.duration
            Get
                Return seconds
            End Get
        End Property

        Public ReadOnly Property durationString As String Implements IWMPMedia.durationString
            Get
                Dim whole = CInt(Math.Floor(seconds))
                Return String.Format("{0:00}:{1:00}", whole \ 60, whole Mod 60)
            End Get
        End Property
    End Class

    Friend Class Playlist
        Implements IWMPPlaylist

        Private ReadOnly title As String
        Private ReadOnly items As New List(Of IWMPMedia)

        Public Sub New(name As String, url As String)
            title = name
            Using stream = File.OpenRead(url)
                For Each entry In XDocument.Load(stream).Descendants("media")
                    items.Add(New Media(Path.GetFullPath(Path.Combine(Path.GetDirectoryName(url), CStr(entry.Attribute("src"))))))
                Next
            End Using
        End Sub

        Public ReadOnly Property count As Integer Implements IWMPPlaylist.count
            Get
                Return items.Count
            End Get
        End Property

        Public ReadOnly Property name As String Implements IWMPPlaylist.name
            Get
                Return title
            End Get
        End Property

        Default Public ReadOnly Property Item(lIndex As Integer) As IWMPMedia Implements IWMPPlaylist.Item
            Get
                Return items(lIndex)
            End Get
        End Property
    End Class

End Namespace
