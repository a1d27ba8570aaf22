''' <summary>
''' Carries one array of FFT magnitudes to event handlers, returning the same array it was given.
''' </summary>
Public Class FftEventArgs
    Inherits EventArgs

    Private _Result() As Single

    Public ReadOnly Property Result As Single()
        Get
            Return _Result
        End Get
    End Property

    Public Sub New(result() As Single)
        _Result = result
    End Sub

End Class
