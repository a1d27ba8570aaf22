Imports NAudio.Wave

Public Class AudioPlayerTests

    <Fact>
    Public Sub WavPlaysAtRealPaceWithSpectrumAndEndsOnce()
        Dim engine As New WasapiExclusiveEngine
        Dim player As New AudioPlayer(engine) With {.Volume = 80}
        Dim stopped As Integer = 0
        Dim spectra As Integer = 0
        AddHandler player.PlaybackStopped, Sub(s, e) Interlocked.Increment(stopped)
        AddHandler player.FftCalculated, Sub(s, e) Interlocked.Increment(spectra)

        ' Mono at 22.05 kHz: the engine converts it to the mix format.
        player.Play(MakeWav(1.0, 22050, 1))
        Assert.True(player.IsPlaying)
        Assert.True(engine.IsRunning)
        Assert.Equal(1.0, player.Duration, 2)
        ' After 400 ms of a one-second clip the position must lie strictly between start and end,
        ' so playback neither jumps to the end nor stalls, with room left for thread scheduling.
        Thread.Sleep(400)
        Assert.InRange(player.CurrentPosition, 0.1, 0.9)
        Assert.True(spectra > 0)

        ' WaitUntil polls every 20 ms for up to 3 s, well beyond the clip's one second.
        Assert.True(MainFixture.WaitUntil(Function() stopped > 0, 3))
        ' The extra 200 ms gives a second PlaybackStopped time to arrive, so a count of exactly 1
        ' shows the end is reported once.
        Thread.Sleep(200)
        Assert.Equal(1, stopped)
        Assert.False(player.IsPlaying)
        engine.StopEngine()
        Assert.False(engine.IsRunning)
    End Sub

    <Fact>
    Public Sub StopRaisesNothingAndVolumeReachesTheOutput()
        Dim engine As New WasapiExclusiveEngine
        Dim player As New AudioPlayer(engine) With {.Volume = 0}
        Dim stopped As Integer = 0
        Dim peak As Single = 0
        AddHandler player.PlaybackStopped, Sub(s, e) Interlocked.Increment(stopped)
        AddHandler player.FftCalculated, Sub(s, e) peak = Math.Max(peak, e.Result.Max())

        player.Play(MakeWav(2.0))
        Thread.Sleep(300)
        ' With Volume 0 every spectrum value stays 0; raising the volume mid-play must lift the
        ' peak above 0.01 within 2 s, so the change reaches the output already running.
        Assert.Equal(0.0F, peak)
        player.Volume = 100
        Assert.True(MainFixture.WaitUntil(Function() peak > 0.01F, 2))

        player.Stop()
        Assert.False(player.IsPlaying)
        ' A stop by the caller raises no PlaybackStopped, unlike the natural end in the first
        ' test.
        Thread.Sleep(300)
        Assert.Equal(0, stopped)
        engine.StopEngine()
    End Sub

    <Fact>
    Public Sub Mp3PlaysToItsEnd()
        Dim engine As New WasapiExclusiveEngine
        Dim player As New AudioPlayer(engine) With {.Volume = 50}
        Dim ended As New ManualResetEventSlim(False)
        AddHandler player.PlaybackStopped, Sub(s, e) ended.Set()

        player.Play(IO.Path.Combine(DataDir, "tone.mp3"))
        Assert.True(player.IsPlaying)
        Assert.InRange(player.Duration, 1.4, 1.7)
        Assert.True(ended.Wait(TimeSpan.FromSeconds(4)))
        engine.StopEngine()
    End Sub

    <Fact>
    Public Sub DurationStringOfReadableAndUnreadableFiles()
        Assert.Equal("00:01", AudioPlayer.GetDurationString(IO.Path.Combine(DataDir, "tone.mp3")))
        ' A GUID name in the temp folder keeps runs apart; the text content is no wave data, and
        ' the duration string comes back empty rather than the call throwing.
        Dim broken = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wav")
        IO.File.WriteAllText(broken, "not a wave file")
        Assert.Equal("", AudioPlayer.GetDurationString(broken))
    End Sub

End Class
