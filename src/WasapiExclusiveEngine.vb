Imports NAudio.CoreAudioApi
Imports NAudio.Wave
Imports NAudio.Wave.SampleProviders

Namespace Global.MusicPlayerApp

    Public Class InputEndedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The source as it was handed to AddInput.
        ''' </summary>
        Public ReadOnly Property Input As ISampleProvider

        Public Sub New(input As ISampleProvider)
            Me.Input = input
        End Sub
    End Class

    ''' <summary>
    ''' One mixer in a fixed format, played through WASAPI in exclusive mode (16-bit PCM). While
    ''' the output runs, the mixer plays silence between sources.
    ''' </summary>
    Public Class WasapiExclusiveEngine

        Private ReadOnly _mixer As New MixingSampleProvider(WaveFormat.CreateIeeeFloatWaveFormat(44100, 2)) With {.ReadFully = True}
        ' Mixer input (converted to the mix format) for each source handed to AddInput.
        Private ReadOnly _inputs As New Dictionary(Of ISampleProvider, ISampleProvider)
        Private _output As WasapiOut

        ''' <summary>
        ''' Nothing means the default render device. It takes effect on the next start.
        ''' </summary>
        Public Property SelectedDevice As MMDevice

        Public Event InputEnded As EventHandler(Of InputEndedEventArgs)

        Public Sub New()
            AddHandler _mixer.MixerInputEnded, AddressOf Mixer_InputEnded
        End Sub

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return _output IsNot Nothing
            End Get
        End Property

        Public Sub AddInput(input As ISampleProvider)
            Dim converted As ISampleProvider = input
            If converted.WaveFormat.Channels = 1 Then
                converted = New MonoToStereoSampleProvider(converted)
            End If
            If converted.WaveFormat.SampleRate <> _mixer.WaveFormat.SampleRate Then
                converted = New WdlResamplingSampleProvider(converted, _mixer.WaveFormat.SampleRate)
            End If
            SyncLock _inputs
                _inputs(converted) = input
            End SyncLock
            _mixer.AddMixerInput(converted)
            If Not IsRunning Then StartEngine()
        End Sub

        Public Sub RemoveInput(input As ISampleProvider)
            Dim converted As ISampleProvider = Nothing
            SyncLock _inputs
                converted = _inputs.FirstOrDefault(Function(p) p.Value Is input).Key
                If converted Is Nothing Then Exit Sub
                _inputs.Remove(converted)
            End SyncLock
            _mixer.RemoveMixerInput(converted)
        End Sub

        Private Sub StartEngine()
            Dim device As MMDevice = SelectedDevice
            If device Is Nothing Then
                Using enumerator As New MMDeviceEnumerator
                    device = enumerator.GetDefaultAudioEndpoint(DataFlow.Render, Role.Multimedia)
                End Using
            End If
            _output = New WasapiOut(device, AudioClientShareMode.Exclusive, True, 50)
            _output.Init(New SampleToWaveProvider16(_mixer))
            _output.Play()
        End Sub

        Public Sub StopEngine()
            If _output Is Nothing Then Exit Sub
            _output.Stop()
            _output.Dispose()
            _output = Nothing
        End Sub

        ' Raised on the audio thread when a source has no more samples.
        Private Sub Mixer_InputEnded(sender As Object, e As SampleProviderEventArgs)
            Dim input As ISampleProvider = Nothing
            SyncLock _inputs
                If Not _inputs.TryGetValue(e.SampleProvider, input) Then Exit Sub
                _inputs.Remove(e.SampleProvider)
            End SyncLock
            RaiseEvent InputEnded(Me, New InputEndedEventArgs(input))
        End Sub

    End Class

End Namespace
