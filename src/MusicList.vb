Public Class MusicList
    'OKボタンをクリック
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        '回答を返してフォームを閉じる
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    'フォームロード
    Private Sub MusicList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'カウント用
        Dim intCnt As Integer = 0

        'dgvのクリア
        dgvList.Rows.Clear()

        'dgvのカラムの幅を設定
        dgvList.Columns(0).Width = 25
        dgvList.Columns(1).Width = 527
        dgvList.Columns(2).Width = 50

        '音楽ファイルをDataGridViewに列挙
        For Each s As String In My.Computer.FileSystem.GetFiles(Main.lblKakunin.Text)
            '音楽ファイルをdgvに格納
            If Main.IsMusic(s) Then
                '行追加
                Dim r As New DataGridViewRow
                ' CreateCells gives the row one cell per grid column, so Cells(0) to Cells(2)
                ' exist.
                r.CreateCells(dgvList)

                'カウントアップ
                intCnt += 1

                'No
                With r
                    ' Only music files are counted, so the numbers stay consecutive past skipped
                    ' files.
                    .Cells(0).Value = intCnt

                    'タイトル
                    Dim i As Integer = s.LastIndexOfAny({"\"c, "/"c}) + 1
                    ' With no backslash or slash, -1 + 1 gives 0 and the whole path is kept; "C:\a\b.mp3"
                    ' gives "b.mp3".
                    Dim sTitle As String = s.Substring(i)
                    .Cells(1).Value = sTitle

                    '演奏時間
                    .Cells(2).Value = AudioPlayer.GetDurationString(s)

                    dgvList.Rows.Add(r)
                End With
            End If
        Next
    End Sub
End Class
