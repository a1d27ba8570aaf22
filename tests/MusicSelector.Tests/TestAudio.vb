Imports NAudio.Wave

''' <summary>
''' Test sounds: a generated WAV tone and the MP3 in data/.
''' </summary>
Public Module TestAudio

    Public ReadOnly Property DataDir As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TestAudio).Assembly.Location), "data")

    ''' <summary>
    ''' A 440 Hz 16-bit tone of the given length, written to a new temporary .wav file.
    ''' </summary>
    Public Function MakeWav(seconds As Double, Optional rate As Integer = 44100, Optional channels As Integer = 2) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wav")
        Using w As New WaveFileWriter(path, New WaveFormat(rate, 16, channels))
            For i As Integer = 0 To CInt(seconds * rate) - 1
                Dim v = CSng(0.5 * Math.Sin(2 * Math.PI * 440 * i / rate))
                For c As Integer = 1 To channels
                    w.WriteSample(v)
                Next
            Next
        End Using
        Return path
    End Function

    ''' <summary>
    ''' A new temporary folder holding such a tone under each of the names.
    ''' </summary>
    Public Function MakeWavFolder(seconds As Double, ParamArray names As String()) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        For Each name In names
            IO.File.Move(MakeWav(seconds), IO.Path.Combine(folder, name))
        Next
        Return folder
    End Function

End Module
