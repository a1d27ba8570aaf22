Imports MusicSelector
Imports NAudio.Wave
Imports NAudio.Wave.SampleProviders

Namespace Global.MusicPlayerApp

    ''' <summary>
    ''' Plays one file at a time on the shared engine: reader, volume stage, spectrum capture.
    ''' </summary>
    Public Class AudioPlayer

        Private ReadOnly _engine As WasapiExclusiveEngine
        ''' <summary>
        ''' Guards the hand-over of _input between Play, Stop and the audio-thread InputEnded
        ''' handler, so only one of Stop or Engine_InputEnded takes a given input and disposes its
        ''' reader.
        ''' </summary>
        Private ReadOnly _lock As New Object
        ''' <summary>
        ''' Set only by Play; Duration and CurrentPosition read it without a check, so they need an
        ''' earlier Play that succeeded.
        ''' </summary>
        Private _reader As WaveStream
        Private _volumeStage As VolumeSampleProvider
        ''' <summary>
        ''' The capture provider given to the engine; IsPlaying reports a track in progress while
        ''' this is set.
        ''' </summary>
        Private _input As ISampleProvider
        ''' <summary>
        ''' Kept apart from the stage, so a volume set while nothing plays still applies to the next
        ''' Play.
        ''' </summary>
        Private _volume As Integer

        ''' <summary>
        ''' Raised only when a track ends by itself, on the audio thread. Stop raises nothing.
        ''' </summary>
        Public Event PlaybackStopped As EventHandler(Of StoppedEventArgs)
        Public Event FftCalculated As EventHandler(Of FftEventArgs)

        Public Sub New(engine As WasapiExclusiveEngine)
            _engine = engine
            ' Both players share one engine, so the handler ignores any ended input that is not
            ' this player's current one.
            AddHandler _engine.InputEnded, AddressOf Engine_InputEnded
        End Sub

        ''' <summary>
        ''' 0 to 100.
        ''' </summary>
        Public Property Volume As Integer
            Get
                Return _volume
            End Get
            Set(value As Integer)
                ' Clamped, so 150 becomes 100 and -5 becomes 0; the stage then gets 0.0 to 1.0, so
                ' 75 gives 0.75.
                _volume = Math.Max(0, Math.Min(100, value))
                ' Read once into a local, so the null check and the assignment use the same stage.
                Dim stage = _volumeStage
                If stage IsNot Nothing Then stage.Volume = _volume / 100.0F
            End Set
        End Property

        Public ReadOnly Property IsPlaying As Boolean
            Get
                Return _input IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' Length of the current track in seconds.
        ''' </summary>
        Public ReadOnly Property Duration As Double
            Get
                Return _reader.TotalTime.TotalSeconds
            End Get
        End Property

        ''' <summary>
        ''' Position in the current track in seconds.
        ''' </summary>
        Public ReadOnly Property CurrentPosition As Double
            Get
                Return _reader.CurrentTime.TotalSeconds
            End Get
        End Property

        Public Sub Play(path As String)
            ' Removes any current input and disposes its reader first, so this player never feeds
            ' two inputs to the engine.
            [Stop]()
            Dim reader As WaveStream = Nothing
            Dim stage As VolumeSampleProvider
            Try
                reader = OpenReader(path)
                ' The stage starts at the stored volume, so a level set before Play holds from the
                ' first sample.
                stage = New VolumeSampleProvider(reader.ToSampleProvider()) With {.Volume = _volume / 100.0F}
            Catch ex As Exception
                ' The previous track is already stopped, and _input stays Nothing, so IsPlaying is
                ' False after a failed open.
                reader?.Dispose()
                MessageBox.Show("ファイルを再生できません。" & vbCrLf & path & vbCrLf & ex.Message)
                Exit Sub
            End Try

            Dim capture As New SampleCaptureFftProvider(stage)
            ' Re-raised with this player as the sender.
            AddHandler capture.FftCalculated, Sub(s, e) RaiseEvent FftCalculated(Me, e)
            ' All three fields are set together before the engine sees the input, so an InputEnded
            ' for it finds _input already set.
            SyncLock _lock
                _reader = reader
                _volumeStage = stage
                _input = capture
            End SyncLock
            _engine.AddInput(capture)
        End Sub

        Public Sub [Stop]()
            Dim input As ISampleProvider
            SyncLock _lock
                input = _input
                _input = Nothing
            End SyncLock
            ' A second Stop, or a Stop after the track ended by itself, finds Nothing and does
            ' nothing.
            If input Is Nothing Then Exit Sub
            _engine.RemoveInput(input)
            _reader.Dispose()
        End Sub

        Private Sub Engine_InputEnded(sender As Object, e As InputEndedEventArgs)
            SyncLock _lock
                ' Also exits when Stop has already cleared _input, so the reader is disposed once
                ' and PlaybackStopped is not raised for a stopped track.
                If e.Input IsNot _input OrElse _input Is Nothing Then Exit Sub
                _input = Nothing
            End SyncLock
            ' Runs on the audio thread, so PlaybackStopped handlers that touch controls must
            ' marshal to the UI thread.
            _reader.Dispose()
            RaiseEvent PlaybackStopped(Me, New StoppedEventArgs())
        End Sub

        ''' <summary>
        ''' The length as "mm:ss", or "" when the file can't be read.
        ''' </summary>
        Public Shared Function GetDurationString(path As String) As String
            Try
                Using reader = OpenReader(path)
                    Dim total As TimeSpan = reader.TotalTime
                    ' Minutes are floored and only the seconds component is shown, so 125.6 s
                    ' gives "02:05" and 3725 s gives "62:05".
                    Return $"{Math.Floor(total.TotalMinutes):00}:{total.Seconds:00}"
                End Using
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Private Shared Function OpenReader(path As String) As WaveStream
            ' The extension test is case-insensitive; any extension other than .wav or .mp3, such
            ' as .wma, goes to MediaFoundationReader.
            Select Case IO.Path.GetExtension(path).ToLower
                Case ".wav"
                    Return New WaveFileReader(path)
                Case ".mp3"
                    Return New Mp3Reader(path)
                Case Else
                    Return New MediaFoundationReader(path)
            End Select
        End Function

        ''' <summary>
        ''' MP3 decoding with NLayer's managed decoder, as 32-bit float samples.
        ''' </summary>
        Private Class Mp3Reader
            Inherits WaveStream

            Private ReadOnly _file As NLayer.MpegFile
            Private ReadOnly _format As WaveFormat

            Public Sub New(path As String)
                _file = New NLayer.MpegFile(path)
                ' The format matches NLayer's float output, so ToSampleProvider in Play reads the
                ' bytes as float samples.
                _format = WaveFormat.CreateIeeeFloatWaveFormat(_file.SampleRate, _file.Channels)
            End Sub

            Public Overrides ReadOnly Property WaveFormat As WaveFormat
                Get
                    Return _format
                End Get
            End Property

            Public Overrides ReadOnly Property Length As Long
                Get
                    ' Passed straight through, so the base class's TotalTime and CurrentTime are
                    ' derived from these values and _format.
                    Return _file.Length
                End Get
            End Property

            Public Overrides Property Position As Long
                Get
                    Return _file.Position
                End Get
                Set(value As Long)
                    _file.Position = value
                End Set
            End Property

            Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
                Return _file.ReadSamples(buffer, offset, count)
            End Function

            Protected Overrides Sub Dispose(disposing As Boolean)
                ' The MpegFile is closed only on an explicit Dispose, not on the finalizer path.
                If disposing Then _file.Dispose()
                MyBase.Dispose(disposing)
            End Sub
        End Class

    End Class

End Namespace
