''' <summary>
''' Confirmation dialog that shows the title and selection copied from the Main form's labels on
''' load, and returns OK or Cancel through DialogResult for the caller to read.
''' </summary>
Public Class Kakunin
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        'DialogResultをOKにしてフォームを閉じる
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        'DialogResultをCancelにしてフォームを閉じる
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    'フォームロード
    Private Sub Kakunin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '曲のタイトルを代入
        lblTitle.Text = Main.lblTitle.Text & "を演奏します"
        ' The text is read from Main's labels, so Main must fill them before opening this dialog.
        lblSelected.Text = Main.lblSelected.Text
    End Sub
End Class
