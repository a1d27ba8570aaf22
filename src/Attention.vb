''' <summary>
''' お問い合わせ: the program's name and version and who it is by.
''' </summary>
Public Class Attention

    Private Sub Attention_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblInfo.Text = My.Application.Info.ProductName & "　Version" & My.Application.Info.Version.ToString & vbCrLf & "架空スポーツ協会"
    End Sub

End Class
