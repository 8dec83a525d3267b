' STAND-IN for Windows Media Player's COM library (WMPLib), a host program that can't be had here.
' It makes no sound. It keeps the play position by the clock, reads a .wav file's duration from
' its header, and reports the end of the media and unplayable files through the player's events,
' with only the members that the program calls.
Namespace WMPLib

    Public Interface IWMPMedia
        ''' <summary>Length of the media in seconds; 0 when the file is not a readable .wav.</summary>
        ReadOnly Property duration As Double
    End Interface

    Public Class WindowsMediaPlayer
        ''' <summary>Raised with 8 (media ended) when a playing position reaches the end.</summary>
        Public Event PlayStateChange(ByVal NewState As Integer)
        Public Event MediaError(ByVal pMediaObject As Object)

        Public Property URL As String
        Public Property enabled As Boolean = True
        Public ReadOnly Property controls As PlayerControls

        Public Sub New()
            controls = New PlayerControls(Me)
        End Sub

        Public Function newMedia(ByVal bstrURL As String) As IWMPMedia
            Return New WavMedia(bstrURL)
        End Function

        Friend Sub RaiseMediaEnded()
            RaiseEvent PlayStateChange(8)
        End Sub

        Friend Sub RaiseMediaError(ByVal Media As IWMPMedia)
            RaiseEvent MediaError(Media)
        End Sub
    End Class

    Public Class PlayerControls
        Private ReadOnly Player As WindowsMediaPlayer
        Private ReadOnly Clock As New Stopwatch
        Private StartPosition As Double
        Private Duration As Double
        ''' <summary>A Windows Forms timer, so the end of the media is reported on the UI thread.</summary>
        Private WithEvents EndTimer As New System.Windows.Forms.Timer With {.Interval = 50}

        Friend Sub New(ByVal Owner As WindowsMediaPlayer)
            Player = Owner
        End Sub

        ''' <summary>Seconds from the start of the media: runs while playing, holds on pause.</summary>
        Public Property currentPosition As Double
            Get
                Dim Position As Double = StartPosition + Clock.Elapsed.TotalSeconds
                If Clock.IsRunning And Position > Duration Then Return Duration
                Return Position
            End Get
            Set(ByVal value As Double)
                StartPosition = value
                If Clock.IsRunning Then Clock.Restart() Else Clock.Reset()
            End Set
        End Property

        Public Sub play()
            If Clock.IsRunning Or String.IsNullOrEmpty(Player.URL) Then Return
            Dim Media As New WavMedia(Player.URL)
            If Not Media.Readable Then
                Player.RaiseMediaError(Media)
                Return
            End If
            Duration = Media.duration
            Clock.Restart()
            EndTimer.Start()
        End Sub

        Public Sub pause()
            StartPosition = currentPosition
            Clock.Reset()
            EndTimer.Stop()
        End Sub

        Public Sub [stop]()
            StartPosition = 0
            Clock.Reset()
            EndTimer.Stop()
        End Sub

        Private Sub EndTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles EndTimer.Tick
            If currentPosition >= Duration Then
                pause()
                Player.RaiseMediaEnded()
            End If
        End Sub
    End Class

    ''' <summary>A .wav file: its duration is the data chunk's length over the format's byte rate.</summary>
    Friend Class WavMedia
        Implements IWMPMedia

        Private ReadOnly Seconds As Double
        Public ReadOnly Readable As Boolean

        Public Sub New(ByVal Path As String)
            Try
                Using Reader As New BinaryReader(File.OpenRead(Path))
                    If ChunkId(Reader) <> "RIFF" Then Return
                    Reader.ReadInt32()
                    If ChunkId(Reader) <> "WAVE" Then Return
                    Dim ByteRate As Integer = 0
                    Do While Reader.BaseStream.Length - Reader.BaseStream.Position >= 8
                        Dim Id As String = ChunkId(Reader)
                        Dim Size As Long = Reader.ReadUInt32()
                        Dim NextChunk As Long = Reader.BaseStream.Position + Size + (Size And 1)
                        If Id = "fmt " Then
                            Reader.ReadBytes(8)     'format tag, channels, sample rate
                            ByteRate = Reader.ReadInt32()
                        ElseIf Id = "data" And ByteRate > 0 Then
                            Seconds = Math.Min(Size, Reader.BaseStream.Length - Reader.BaseStream.Position) / ByteRate
                            Readable = True
                            Return
                        End If
                        Reader.BaseStream.Position = NextChunk
                    Loop
                End Using
            Catch ex As Exception
                'missing, locked or cut-short file: not readable
            End Try
        End Sub

        Private Shared Function ChunkId(ByVal Reader As BinaryReader) As String
            Return Text.Encoding.ASCII.GetString(Reader.ReadBytes(4))
        End Function

        Public ReadOnly Property duration As Double Implements IWMPMedia.duration
            Get
                Return Seconds
            End Get
        End Property
    End Class

End Namespace
