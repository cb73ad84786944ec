' Stand-in for the Windows Media Player COM control (Interop.WMPLib), which Mono cannot have.
' It is a plain player device without sound: it keeps the state a player keeps, changes it on
' URL, play, pause and stop as the real control does, counts the position while playing, ends
' the media after its duration (read from a WAV file's header) and raises PlayStateChange.
Imports System.IO

Namespace Global.WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
    End Enum

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal NewState As Integer)

    Public Class WindowsMediaPlayer
        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        Public ReadOnly controls As IWMPControls
        Public ReadOnly settings As New IWMPSettings
        Private m_url As String = ""
        Private m_state As WMPPlayState = WMPPlayState.wmppsUndefined
        Private m_media As IWMPMedia
        Private startPos As Double
        Private ReadOnly clock As New Stopwatch
        Private WithEvents endTimer As New Windows.Forms.Timer With {.Interval = 200}

        Public Sub New()
            controls = New IWMPControls(Me)
        End Sub

        Public Property URL() As String
            Get
                Return m_url
            End Get
            Set(ByVal value As String)
                m_url = If(value, "")
                clock.Reset()
                startPos = 0
                If m_url = "" Then
                    m_media = Nothing
                    SetState(WMPPlayState.wmppsStopped)
                    Exit Property
                End If
                m_media = New IWMPMedia(m_url)
                SetState(WMPPlayState.wmppsTransitioning)
                ' Here the states change synchronously inside the setter, so PlayStateChange fires
                ' before the assignment returns; the real control loads the media and raises these
                ' events later.
                If settings.autoStart Then controls.play() Else SetState(WMPPlayState.wmppsReady)
            End Set
        End Property

        Public ReadOnly Property playState() As WMPPlayState
            Get
                Return m_state
            End Get
        End Property

        Public ReadOnly Property currentMedia() As IWMPMedia
            Get
                Return m_media
            End Get
        End Property

        Friend Property Position() As Double
            Get
                Return startPos + clock.Elapsed.TotalSeconds
            End Get
            Set(ByVal value As Double)
                startPos = value
                If clock.IsRunning Then clock.Restart() Else clock.Reset()
            End Set
        End Property

        Friend Sub SetState(ByVal st As WMPPlayState)
            If st = WMPPlayState.wmppsPlaying Then
                clock.Start()
            Else
                If clock.IsRunning Then startPos += clock.Elapsed.TotalSeconds
                clock.Reset()
                If st = WMPPlayState.wmppsStopped OrElse st = WMPPlayState.wmppsMediaEnded Then startPos = 0
            End If
            endTimer.Enabled = (st = WMPPlayState.wmppsPlaying)
            m_state = st
            RaiseEvent PlayStateChange(st)
        End Sub

        Private Sub endTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles endTimer.Tick
            If m_media IsNot Nothing AndAlso m_media.duration > 0 AndAlso Position >= m_media.duration Then
                endTimer.Enabled = False
                SetState(WMPPlayState.wmppsMediaEnded)
                SetState(WMPPlayState.wmppsStopped)
            End If
        End Sub
    End Class

    Public Class IWMPControls
        Private ReadOnly player As WindowsMediaPlayer
        Friend Sub New(ByVal p As WindowsMediaPlayer)
            player = p
        End Sub
        Public Sub play()
            If player.currentMedia IsNot Nothing Then player.SetState(WMPPlayState.wmppsPlaying)
        End Sub
        Public Sub pause()
            If player.playState = WMPPlayState.wmppsPlaying Then player.SetState(WMPPlayState.wmppsPaused)
        End Sub
        Public Sub [stop]()
            If player.currentMedia IsNot Nothing Then player.SetState(WMPPlayState.wmppsStopped)
        End Sub
        Public Property currentPosition() As Double
            Get
                Return player.Position
            End Get
            Set(ByVal value As Double)
                player.Position = value
            End Set
        End Property
    End Class

    Public Class IWMPSettings
        Public Property autoStart As Boolean = True
        Public Property volume As Integer = 50
        Public Property balance As Integer
    End Class

    Public Class IWMPMedia
        ''' <summary>
        ''' Only a WAV file's data chunk gives a duration here. Any other media, or a file that
        ''' fails to load, keeps 0, so endTimer never ends it, whereas Windows Media Player also
        ''' reports the length of MP3 and other formats.
        ''' </summary>
        Public ReadOnly duration As Double
        Private ReadOnly sourceURL As String

        Friend Sub New(ByVal url As String)
            sourceURL = url
            Try
                Dim b() As Byte
                If url.StartsWith("http://") Then
                    b = New Net.WebClient().DownloadData(url)
                Else
                    b = File.ReadAllBytes(url)
                End If
                ' RIFF/WAVE: bytes per second at 28, the data chunk's size after "data".
                If b.Length > 44 AndAlso Text.Encoding.ASCII.GetString(b, 8, 4) = "WAVE" Then
                    Dim i As Integer = 12
                    Do While i + 8 <= b.Length
                        Dim id As String = Text.Encoding.ASCII.GetString(b, i, 4)
                        Dim size As Integer = BitConverter.ToInt32(b, i + 4)
                        If id = "data" Then
                            duration = size / BitConverter.ToInt32(b, 28)
                            Exit Do
                        End If
                        i += 8 + size
                    Loop
                End If
            Catch ex As Exception
            End Try
        End Sub

        Public Function getItemInfo(ByVal name As String) As String
            If name = "Author" OrElse name = "Title" Then Return Path.GetFileNameWithoutExtension(sourceURL)
            Return ""
        End Function
    End Class

End Namespace
