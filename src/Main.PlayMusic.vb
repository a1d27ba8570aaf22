' Starts the chosen track only after the user confirms in the Kakunin dialog, alternating between
' two players so the new track goes to whichever one is idle while the other one's fade timer
' runs.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub Quit_Click(sender As Object, e As EventArgs) Handles Quit.Click
        Me.Close()
    End Sub
    Private Sub PlayMusic(ByRef MB As MusicButton)

        ' A missing button is reported before any label or control is changed.
        If MB Is Nothing Then

            MessageBox.Show("選択されたボタンの情報が無効です。")
            Exit Sub

        End If

        lblTitle.Text = MB.Title
        lblSelected.Text = MB.NameShort
        lbxMList.Visible = False
        playMbFol = Nothing
        TimerChange.Enabled = False
        cmbAudioDevice.Enabled = False

        If Kakunin.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            '再生中の音楽をフェードアウトしてから
            '新しい音楽を再生する
            If MusicPlayer IsNot Nothing AndAlso MusicPlayerSub IsNot Nothing Then

                ' If the main player is stopped, it takes the track. Otherwise the sub player
                ' does, and the timer flags are swapped.
                If Not MusicPlayer.IsPlaying Then

                    FadeTimerSub.Enabled = True
                    FadeTimerMain.Enabled = False

                    MusicPlayer.Volume = MB.Vol '初期音量を設定
                    intMediaPVolume = MB.Vol   'フェード用変数も更新
                    MusicPlayer.Play(MB.FileNameFull)
                    MB.StartButton.BackColor = colNowPlaying
                    PlayMbMain = MB
                    ' MediaP records which player is now active, for code that reads it elsewhere.
                    MediaP = MusicPlayer
                    intPlayVol = MB.Vol
                    TmrRestMain.Enabled = True
                    ' TrackBar.Value throws if MB.Vol is outside the bar's range.
                    tbVolume.Value = MB.Vol

                Else

                    FadeTimerMain.Enabled = True
                    FadeTimerSub.Enabled = False

                    MusicPlayerSub.Volume = MB.Vol '初期音量を設定
                    intMediaPVolume = MB.Vol   'フェード用変数も更新
                    MusicPlayerSub.Play(MB.FileNameFull)
                    MB.StartButton.BackColor = colNowPlaying
                    PlayMbSub = MB
                    MediaP = MusicPlayerSub
                    intPlayVol = MB.Vol
                    TmrRestSub.Enabled = True
                    tbVolume.Value = MB.Vol

                End If
                ' Only a track that starts is logged.
                WriteLog(MB)

            Else

                MessageBox.Show("音声プレイヤーが初期化されていません。")
                Exit Sub

            End If

        Else

            ' A cancelled dialog clears only the title. The list, TimerChange and device settings
            ' stay as set above.
            lblTitle.Text = ""

        End If

    End Sub


End Class
