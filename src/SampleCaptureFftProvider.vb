' Passes audio through unchanged while feeding the first channel of each frame, Hann-windowed,
' into a 1024-slot accumulator; each time it fills, an FFT runs and FftCalculated is raised with
' 512 magnitudes. The accumulator and its position persist across Read calls, so one block can
' span several reads. The event is raised synchronously on whichever thread calls Read.
Imports NAudio.Dsp
Imports NAudio.Wave
Public Class SampleCaptureFftProvider
    Implements ISampleProvider

    ''' <summary>
    ''' FftLength and FftM must change together, because the FFT call takes the exponent while the
    ''' buffers and window are sized from the length.
    ''' </summary>
    Private Const FftLength As Integer = 1024
    Private Const FftM As Integer = 10 ' 2^10 = 1024
    Private ReadOnly _source As ISampleProvider
    Private ReadOnly _accumBuffer() As Complex
    Private ReadOnly _hannWindow() As Single
    Private _accumPos As Integer

    Public Event FftCalculated As EventHandler(Of FftEventArgs)

    Public Sub New(source As ISampleProvider)
        _source = source
        _accumBuffer = New Complex(FftLength - 1) {}
        _hannWindow = CreateHannWindow(FftLength)
        _accumPos = 0
    End Sub

    Public ReadOnly Property WaveFormat As WaveFormat Implements ISampleProvider.WaveFormat
        Get
            Return _source.WaveFormat
        End Get
    End Property

    Public Function Read(buffer() As Single, offset As Integer, count As Integer) As Integer Implements ISampleProvider.Read
        Dim samplesRead As Integer = _source.Read(buffer, offset, count)
        Dim channels As Integer = _source.WaveFormat.Channels

        ' Stepping by the channel count visits only the first sample of each interleaved frame; a
        ' stereo read of 2048 samples yields 1024 values, exactly one FFT.
        For i As Integer = 0 To samplesRead - 1 Step channels
            ' モノラルへの簡易ダウンミックス（先頭チャンネルのみ取得）
            Dim sample As Single = buffer(offset + i)

            ' FFTバッファに追加
            _accumBuffer(_accumPos).X = sample * _hannWindow(_accumPos)
            _accumBuffer(_accumPos).Y = 0
            _accumPos += 1

            If _accumPos >= FftLength Then
                _accumPos = 0
                ' FFT実行
                Dim fftBuffer(FftLength - 1) As Complex
                ' The FFT overwrites its array in place, so it runs on a copy.
                Array.Copy(_accumBuffer, fftBuffer, FftLength)
                FastFourierTransform.FFT(True, FftM, fftBuffer)

                ' 512ビン（f=0 DCから Fs/2 まで）の振幅計算
                Dim result(FftLength \ 2 - 1) As Single
                ' Bin j sits at j × rate / 1024 Hz.
                For j As Integer = 0 To result.Length - 1
                    result(j) = CType(Math.Sqrt(fftBuffer(j).X * fftBuffer(j).X + fftBuffer(j).Y * fftBuffer(j).Y), Single)
                Next

                RaiseEvent FftCalculated(Me, New FftEventArgs(result))
            End If
        Next

        ' The sample count is returned unchanged, so whoever pulls from this provider sees the
        ' source's data as is.
        Return samplesRead
    End Function

    Private Shared Function CreateHannWindow(length As Integer) As Single()
        Dim window(length - 1) As Single
        For n As Integer = 0 To length - 1
            ' Dividing by length − 1 makes the window symmetric: n = 0 and n = 1023 both give 0,
            ' and the middle reaches about 1.
            window(n) = CType(0.5 * (1.0 - Math.Cos(2.0 * Math.PI * n / (length - 1))), Single)
        Next
        Return window
    End Function

End Class
