' Stand-in for Windows Media Player (COM WMPLib), which Linux lacks. No sound is made: a media
' file set as URL goes Ready, then Playing, and ends after its own length (WAV header, or an MP3's
' size over the bitrate of its first frame), raising StatusChange at each step on the thread that
' created the player, after the call that set the URL, as the real control does. A file that does
' not exist is not played; one whose length can't be read plays until it is stopped.
Imports System.Threading

Namespace WMPLib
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
        wmppsLast = 12
    End Enum

    Public Interface IWMPPlayer4
        ReadOnly Property controls As IWMPControls
    End Interface

    Public Interface IWMPControls
        Sub play()
        Sub [stop]()
    End Interface

    Public Class IWMPSettings
        Public Property volume As Integer = 50
        Friend _Loop As Boolean
        Public Sub setMode(ByVal bstrMode As String, ByVal varfMode As Boolean)
            If bstrMode = "loop" Then _Loop = varfMode
        End Sub
    End Class

    Public Class IWMPMedia
        Public Property duration As Double
    End Class

    Public Class WindowsMediaPlayer
        Implements IWMPPlayer4, IWMPControls

        Public Event StatusChange()

        Private ReadOnly _Ctx As SynchronizationContext = SynchronizationContext.Current
        Private _Url As String = ""
        Private _EndTimer As Timer
        Private _Play As Integer

        Public ReadOnly Property settings As New IWMPSettings
        Public ReadOnly Property currentMedia As New IWMPMedia
        Public ReadOnly Property playState As WMPPlayState = WMPPlayState.wmppsUndefined

        Public ReadOnly Property controls As IWMPControls Implements IWMPPlayer4.controls
            Get
                Return Me
            End Get
        End Property

        Public Property URL As String
            Get
                Return _Url
            End Get
            Set(value As String)
                [stop]()
                _Url = value
                If IO.Path.GetExtension(value).ToLower = ".mp3" Then currentMedia.duration = Mp3Seconds(value) Else currentMedia.duration = WaveSeconds(value)
                ' As with the real control, the file opens and starts after this call returns.
                Post(AddressOf Open, _Play)
            End Set
        End Property

        Private Sub Open(ByVal n As Object)
            If CInt(n) <> _Play Then Exit Sub
            SetState(WMPPlayState.wmppsTransitioning)
            If Not IO.File.Exists(_Url) Then
                SetState(WMPPlayState.wmppsStopped)
                Exit Sub
            End If
            SetState(WMPPlayState.wmppsReady)
            play()
        End Sub

        Public Sub play() Implements IWMPControls.play
            If _Url = "" OrElse playState = WMPPlayState.wmppsPlaying Then Exit Sub
            SetState(WMPPlayState.wmppsPlaying)
            Dim n As Integer = Interlocked.Increment(_Play)
            If currentMedia.duration > 0 Then _EndTimer = New Timer(AddressOf EndDue, n, CInt(currentMedia.duration * 1000), Timeout.Infinite)
        End Sub

        ' The end timer runs on a pool thread; the end is passed on to the player's own thread.
        Private Sub EndDue(ByVal n As Object)
            Post(AddressOf Ended, n)
        End Sub

        Public Sub [stop]() Implements IWMPControls.stop
            Interlocked.Increment(_Play)
            If _EndTimer IsNot Nothing Then
                _EndTimer.Dispose()
                _EndTimer = Nothing
            End If
            If playState = WMPPlayState.wmppsPlaying Then SetState(WMPPlayState.wmppsStopped)
        End Sub

        Private Sub Ended(ByVal n As Object)
            If CInt(n) <> _Play Then Exit Sub
            SetState(WMPPlayState.wmppsMediaEnded)
            If settings._Loop Then play()
        End Sub

        Private Sub SetState(ByVal st As WMPPlayState)
            _playState = st
            RaiseEvent StatusChange()
        End Sub

        Private Sub Post(ByVal a As SendOrPostCallback, ByVal n As Object)
            If _Ctx Is Nothing Then a(n) Else _Ctx.Post(a, n)
        End Sub

        ''' <summary>Length in seconds of a PCM WAV file from its header; 0 when it can't be read.</summary>
        Private Shared Function WaveSeconds(ByVal path As String) As Double
            Try
                Using br As New IO.BinaryReader(IO.File.OpenRead(path))
                    If New String(br.ReadChars(4)) <> "RIFF" Then Return 0
                    br.BaseStream.Position = 28
                    Dim bytesPerSec As Integer = br.ReadInt32()
                    br.BaseStream.Position = 12
                    Do While br.BaseStream.Position + 8 <= br.BaseStream.Length
                        Dim id As String = New String(br.ReadChars(4))
                        Dim size As Integer = br.ReadInt32()
                        If id = "data" Then Return size / bytesPerSec
                        br.BaseStream.Position += size
                    Loop
                End Using
            Catch
            End Try
            Return 0
        End Function

        ''' <summary>Length in seconds of an MP3 file: the bytes from its first MPEG Layer III frame
        ''' (after any ID3v2 tag) over that frame's bitrate; 0 when no frame header is found.</summary>
        Private Shared Function Mp3Seconds(ByVal path As String) As Double
            Try
                Dim b As Byte() = IO.File.ReadAllBytes(path)
                Dim p As Integer = 0
                If b.Length > 10 AndAlso b(0) = &H49 AndAlso b(1) = &H44 AndAlso b(2) = &H33 Then p = 10 + (CInt(b(6)) << 21 Or CInt(b(7)) << 14 Or CInt(b(8)) << 7 Or b(9))
                Do While p + 3 < b.Length
                    ' Sync bits, layer III, a bitrate index from 1 to 14.
                    If b(p) = &HFF AndAlso (b(p + 1) And &HE6) = &HE2 AndAlso (b(p + 2) >> 4) Mod 15 > 0 Then
                        ' MPEG-2/2.5 bitrates, or MPEG-1's.
                        Dim kbps As Integer() = {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}
                        If (b(p + 1) And &H18) = &H18 Then kbps = New Integer() {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320}
                        Return (b.Length - p) * 8.0 / (kbps(b(p + 2) >> 4) * 1000)
                    End If
                    p += 1
                Loop
            Catch
            End Try
            Return 0
        End Function
    End Class
End Namespace
