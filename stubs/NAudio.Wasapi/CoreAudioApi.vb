' Stand-in for the NAudio.Wasapi package, built only where the OS is not Windows (no COM, no
' sound card). It holds just the members MusicSelector calls. Its one output device plays
' nothing aloud; WasapiOut pulls the audio from its provider on a background thread at the
' real pace of the wave format, so positions, track ends and fades behave as on a real card.
Imports NAudio.Wave

Namespace NAudio.CoreAudioApi

    Public Enum DataFlow
        Render
        Capture
        All
    End Enum

    <Flags>
    Public Enum DeviceState
        Active = 1
        Disabled = 2
        NotPresent = 4
        Unplugged = 8
        All = 15
    End Enum

    Public Enum Role
        Console
        Multimedia
        Communications
    End Enum

    Public Enum AudioClientShareMode
        [Shared]
        Exclusive
    End Enum

    Public Class MMDevice
        Public ReadOnly Property FriendlyName As String

        Friend Sub New(name As String)
            FriendlyName = name
        End Sub

        Public Overrides Function ToString() As String
            Return FriendlyName
        End Function
    End Class

    Public Class MMDeviceEnumerator
        Implements IDisposable

        Private Shared ReadOnly StandInDevice As New MMDevice("Stand-in output (silent)")

        Public Function EnumerateAudioEndPoints(dataFlow As DataFlow, dwStateMask As DeviceState) As IEnumerable(Of MMDevice)
            If dataFlow = DataFlow.Capture OrElse (dwStateMask And DeviceState.Active) = 0 Then
                Return New MMDevice() {}
            End If
            Return New MMDevice() {StandInDevice}
        End Function

        Public Function GetDefaultAudioEndpoint(dataFlow As DataFlow, role As Role) As MMDevice
            Return StandInDevice
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace NAudio.Wave

    Public Class WasapiOut
        Implements IDisposable

        Private ReadOnly _latency As Integer
        Private _source As IWaveProvider
        Private _thread As Threading.Thread
        Private _stopping As Boolean

        Public Sub New(device As CoreAudioApi.MMDevice, shareMode As CoreAudioApi.AudioClientShareMode, useEventSync As Boolean, latency As Integer)
            _latency = Math.Max(latency, 10)
        End Sub

        Public Property PlaybackState As PlaybackState = PlaybackState.Stopped

        Public Sub Init(waveProvider As IWaveProvider)
            _source = waveProvider
        End Sub

        Public Sub Play()
            If PlaybackState = PlaybackState.Playing Then Exit Sub
            _stopping = False
            PlaybackState = PlaybackState.Playing
            _thread = New Threading.Thread(AddressOf Pump) With {.IsBackground = True}
            _thread.Start()
        End Sub

        ' Reads one latency period at a time and waits until the clock has caught up with the
        ' bytes consumed, as a sound card draining its buffer would.
        Private Sub Pump()
            Dim format = _source.WaveFormat
            Dim chunk As Integer = format.ConvertLatencyToByteSize(_latency)
            Dim buffer(chunk - 1) As Byte
            Dim clock = Diagnostics.Stopwatch.StartNew()
            Dim consumed As Long = 0
            Do Until _stopping
                Dim read As Integer = _source.Read(buffer, 0, chunk)
                If read = 0 Then Exit Do
                consumed += read
                Dim due As Long = consumed * 1000 \ format.AverageBytesPerSecond - _latency
                Dim wait As Long = due - clock.ElapsedMilliseconds
                If wait > 0 Then Threading.Thread.Sleep(CInt(wait))
            Loop
            PlaybackState = PlaybackState.Stopped
        End Sub

        Public Sub [Stop]()
            _stopping = True
            If _thread IsNot Nothing AndAlso _thread IsNot Threading.Thread.CurrentThread Then _thread.Join()
            _thread = Nothing
            PlaybackState = PlaybackState.Stopped
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
        End Sub
    End Class

    ' There are no Windows codecs here, so anything but .wav and .mp3 is refused.
    Public Class MediaFoundationReader
        Inherits WaveStream

        Public Sub New(file As String)
            Throw New NotSupportedException("Media Foundation is not available on this machine: " & file)
        End Sub

        Public Overrides ReadOnly Property WaveFormat As WaveFormat
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property Length As Long
            Get
                Return 0
            End Get
        End Property

        Public Overrides Property Position As Long

        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Return 0
        End Function
    End Class

End Namespace
