' Plays music files and folders from the form's buttons, runs the volume controls and fades, and
' keeps button settings, tab names and a play history in SQLite. StartMusic sends a button to
' PlayMusic or PlayDir by its path's extension. PlayDir builds a track list, shuffled when no
' track is picked, prepares the two players MusicPlayer and MusicPlayerSub, and logs the play.
' Fade timers step each player down to silence and stop it, while VolumeUp, VolumeDown and
' UpdateVolumeBar keep tbVolume in step with MediaP. Main_Load runs EnsureDatabase before
' SetTabName and setMB read Setting.sqlite3, and WriteLog, the log grid, delete and CSV export all
' use its Log table.
Imports Microsoft.Data.Sqlite

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' フォルダを選択し再生するプログラム
    ''' </summary>
    Private Sub PlayDir(MB As MusicButton)

        ' The dialog shows these labels.
        lblTitle.Text = MB.Title
        lblSelected.Text = MB.NameShort

        Dim rndm As New Random
        Dim fName As String
        Dim lst As New List(Of String)

        '指定フォルダ内のファイルを取得
        'エラーを防ぐために拡張子がwma、mp3、wpl、wavのみ表示する
        For Each fName In My.Computer.FileSystem.GetFiles(MB.FileNameFull)
            ' The extension test ignores case, so SONG.MP3 is accepted. Any other file, including
            ' one with no extension, is left out of the list.
            If Not (fName.ToLower.EndsWith(".wma") OrElse
                fName.ToLower.EndsWith(".mp3") OrElse
                fName.ToLower.EndsWith(".wpl") OrElse
                fName.ToLower.EndsWith(".wav")) Then
                Continue For
            Else
                lst.Add(fName)
            End If
        Next

        ' An empty result ends here before the dialog opens, and what is playing is left as it is.
        If lst.Count = 0 Then
            MessageBox.Show("このフォルダには演奏できるファイルが存在しません！！！")
            Exit Sub
        End If
        Dim selectedMusicIndex As Integer
        ' Using disposes the confirmation dialog on every way out, including the early exit when
        ' it is not closed with OK.
        Using KFol As New KakuninFolder
            KFol.MusicFiles = lst

            'フォルダに保存されているファイルの一覧を表示する。ほしい曲が見つからなければOKを押し、元の画面へ戻る。
            If KFol.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            ' A SelectedMusicIndex of -1 means no track was picked and the whole folder plays in
            ' random order. An index of 0 or more keeps folder order and starts at that position.
            selectedMusicIndex = KFol.SelectedMusicIndex
            TimerChange.Enabled = False


            If selectedMusicIndex = -1 Then
                Dim i As Integer
                ' Fisher–Yates shuffle: i walks down from the last index and each slot swaps with
                ' a random j in 0..i, so every order is equally likely. With 3 files, i=2 draws j
                ' from 0–2, then i=1 draws j from 0–1.
                For i = lst.Count - 1 To 1 Step -1
                    Dim j As Integer = rndm.Next(0, i + 1)
                    Dim tmp = lst(i)
                    lst(i) = lst(j)
                    lst(j) = tmp
                Next

                '前回再生終了した音楽と偶然一致している場合の対処法
                If lst.Count > 1 Then
                    If lst(0) = LastMusic Then
                        ' If the first track is the one stored in LastMusic, it trades places with
                        ' a random later track. Next(1, Count) gives an index from 1 to Count−1.
                        ' The Count > 1 guard is needed because a single file has nothing to swap
                        ' with.
                        Dim j As Integer = rndm.Next(1, lst.Count)
                        Dim tmp = lst(0)
                        lst(0) = lst(j)
                        lst(j) = tmp
                    End If
                End If
            End If

            ' The list box is rebuilt with one cList per file, in lst order, so list box indexes
            ' match lst indexes.
            lbxMList.Items.Clear()
            lbxMList.Visible = True

            Dim List As cList
            For Each li In lst
                List = New cList
                ' The short name is the text after the last backslash (or slash, as Mono lists
                ' files) minus its final 4
                ' characters, so "C:\m\song.mp3" becomes "song". This relies on every accepted
                ' extension being four characters long.
                Dim i As Integer = li.LastIndexOfAny({"\"c, "/"c}) + 1
                Dim shortName As String = li.Substring(i)
                shortName = shortName.Substring(0, shortName.Length - 4)
                List.FName = li
                List.SName = shortName
                List.Vol = MB.Vol
                lbxMList.Items.Add(List)
            Next

            intNowVol = MB.Vol

            ' The button takes the now-playing colour and is kept in playMbFol until VolumeFadeOut
            ' clears it.
            MB.StartButton.BackColor = colNowPlaying
            playMbFol = MB

            cmbAudioDevice.Enabled = False

            ' rr and rs record which players are running before anything is stopped, and they pick
            ' one of the three branches below.
            Dim rr As Boolean = (MusicPlayer IsNot Nothing AndAlso MusicPlayer.IsPlaying)
            Dim rs As Boolean = (MusicPlayerSub IsNot Nothing AndAlso MusicPlayerSub.IsPlaying)
            ' Any fade in progress is cancelled so that a tick cannot stop and reset a player this
            ' method is setting up.
            FadeTimerMain.Enabled = False
            FadeTimerSub.Enabled = False

            ' When only the main player is playing, it keeps running and MediaP points at it. Its
            ' current volume is kept in MainFadeTarget, a cList with an empty FName, and the sub
            ' player is stopped and muted. If main is at 60, MainFadeTarget.Vol is 60 and
            ' SubFadeTarget is Nothing. The ElseIf branch mirrors this for the sub player.
            If rr = True AndAlso rs = False Then
                'メイン側だけが再生中の時
                MainFadeTarget = New cList With {
                    .FName = "",
                    .Vol = MusicPlayer.Volume
                }
                SubFadeTarget = Nothing
                MusicPlayerSub.Stop()
                MusicPlayerSub.Volume = 0
                MediaP = MusicPlayer
            ElseIf rs = True AndAlso rr = False Then
                'サブ側だけが再生中の時
                SubFadeTarget = New cList With {
                    .FName = "",
                    .Vol = MusicPlayerSub.Volume
                }
                MainFadeTarget = Nothing
                MusicPlayer.Stop()
                MusicPlayer.Volume = 0
                MediaP = MusicPlayerSub
            Else
                'どちらも再生されていないか、両方再生されている時
                MusicPlayer.Stop()
                ' When neither or both players are playing, both are stopped and muted, no fade
                ' target is kept and MediaP falls back to MusicPlayer.
                MusicPlayerSub.Stop()
                MusicPlayer.Volume = 0
                MusicPlayerSub.Volume = 0
                MainFadeTarget = Nothing
                SubFadeTarget = Nothing
                MediaP = MusicPlayer
            End If

            ' With no picked index the first entry is selected, which after the shuffle is a
            ' random track.
            If selectedMusicIndex >= 0 Then
                lbxMList.SelectedIndex = selectedMusicIndex
            Else
                lbxMList.SelectedIndex = 0
            End If

            ' LastMusic takes the full path of the selected entry, and the next shuffled folder
            ' play compares its first track with it.
            LastMusic = lst(lbxMList.SelectedIndex)
            ' The history row gets the button's title and, through WriteLog's last-backslash rule,
            ' the folder's own name.
            WriteLog(MB)

        End Using
    End Sub

    ''' <summary>
    ''' 音楽を再生するプログラム
    ''' </summary>
    Public Sub StartMusic(ByRef MB As MusicButton)
        ' Only this lower-cased copy is used for the extension test, while the existence checks
        ' below use the path as stored.
        Dim FileName As String = MB.FileNameFull.ToLower

        '音楽フォルダ画面の読み込みはもういい、曲の数、区切りがどこでも迷ってしまう。
        '新方式：再生したい曲は１曲づつ登録
        'もし、フォルダの場合は、その連続再生用とする。
        '最終的なゴールとしては音楽をバラバラで登録したい。
        FadeOut.Focus()


        ' A path with a playable extension is treated as one file and anything else as a folder. A
        ' file of another type therefore goes to the folder branch, fails DirectoryExists and
        ' shows the folder message.
        If FileName.EndsWith(".wma") OrElse
            FileName.EndsWith(".mp3") OrElse
            FileName.EndsWith(".wpl") OrElse
            FileName.EndsWith(".wav") Then

            If My.Computer.FileSystem.FileExists(MB.FileNameFull) = True Then
                ' PlayMusic and PlayDir write the log once the track starts.
                PlayMusic(MB)

            Else
                MessageBox.Show("ファイルが存在しません。" & vbCrLf &
                                "ファイルを確認してください。")
            End If
        Else

            If My.Computer.FileSystem.DirectoryExists(MB.FileNameFull) = True Then
                PlayDir(MB)

            Else
                MessageBox.Show("フォルダが存在しません。" & vbCrLf &
                                "フォルダが確認してください。")

            End If
        End If


    End Sub

    '@@@@@フェードアウトのためのプログラムだよ@@@@

    Private Sub FadeOut_Click(sender As Object, e As EventArgs) Handles FadeOut.Click
        VolumeFadeOut()
    End Sub

    ''' <summary>
    ''' フェードアウト処理開始
    ''' </summary>
    Private Sub VolumeFadeOut()
        lbxMList.Visible = False
        playMbFol = Nothing
        TimerChange.Enabled = False

        ' Only a player that is currently playing gets its fade timer. If both are running they
        ' fade together, each on its own timer.
        If MusicPlayer.IsPlaying Then
            FadeTimerMain.Enabled = True
        End If
        If MusicPlayerSub.IsPlaying Then
            FadeTimerSub.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' フェードアウトタイマー（メイン）
    ''' </summary>
    Private Sub FadeTimerMain_Tick(sender As Object, e As EventArgs) Handles FadeTimerMain.Tick
        ' The Nothing check covers ticks that arrive before Main_Load has created the players.
        If MusicPlayer Is Nothing Then
            FadeTimerMain.Enabled = False
            Exit Sub
        End If

        Dim time As Integer = tbFade.Value

        ' Below volume 10 the step is 1. Otherwise the step is tbFade.Value × 0.5, rounded by
        ' CInt. With a fade value of 5, volume 50 goes to 47.5, which rounds to 48, and then 45.5
        ' rounds to 46. A higher fade value fades faster. The step is at least 1, as a fade value
        ' of 1 would round 49.5 back to 50 and never finish.
        If MusicPlayer.Volume > 0 Then
            If MusicPlayer.Volume < 10 Then
                MusicPlayer.Volume -= 1
            Else
                Dim decrease As Double = time * 0.5
                ' Math.Min with Volume − 1 forces a step of at least 1, and Math.Max keeps the
                ' result from going below 0. CInt rounds halves to the even integer. With fade
                ' value 5, volume 12 becomes 9.5 → 10, then 10 becomes 7.5 → 8, and from there the
                ' below-10 branch takes 1 per tick.
                Dim newVol As Integer = Math.Max(0, Math.Min(MusicPlayer.Volume - 1, CInt(MusicPlayer.Volume - decrease)))
                MusicPlayer.Volume = newVol
            End If

            ' Reaching zero ends the fade. The timer is switched off before Stop and AfterStop
            ' run, so no later tick repeats the stop.
            If MusicPlayer.Volume <= 0 Then
                MusicPlayer.Volume = 0
                FadeTimerMain.Enabled = False
                MusicPlayer.Stop()
                AfterStop()
            End If

            ' 音量メーター更新
            Me.UpdateVolumeBar()
        Else
            ' A player already at zero only has its timer switched off, and AfterStop is not
            ' called on this path.
            MusicPlayer.Volume = 0
            FadeTimerMain.Enabled = False
        End If

        ' blnTuukoku is cleared after the bar update, so later UpdateVolumeBar calls skip its
        ' first branch and reach the fade branches.
        blnTuukoku = False
    End Sub


    ''' <summary>
    ''' フェードアウトタイマー（サブ）
    ''' </summary>
    Private Sub FadeTimerSub_Tick(sender As Object, e As EventArgs) Handles FadeTimerSub.Tick
        ' Works like the main fade tick for MusicPlayerSub, with the same step rule, but ends in
        ' AfterStopSub.
        If MusicPlayerSub Is Nothing Then
            FadeTimerSub.Enabled = False
            Exit Sub
        End If

        Dim time As Integer = tbFade.Value
        If MusicPlayerSub.Volume > 0 Then
            If MusicPlayerSub.Volume < 10 Then
                MusicPlayerSub.Volume -= 1
            Else
                Dim decrease As Double = time * 0.5
                Dim newVol As Integer = Math.Max(0, Math.Min(MusicPlayerSub.Volume - 1, CInt(MusicPlayerSub.Volume - decrease)))
                MusicPlayerSub.Volume = newVol
            End If

            If MusicPlayerSub.Volume <= 0 Then
                MusicPlayerSub.Volume = 0
                FadeTimerSub.Enabled = False
                MusicPlayerSub.Stop()
                AfterStopSub()
            End If
            ' 音量メーター更新
            Me.UpdateVolumeBar()
        Else
            MusicPlayerSub.Volume = 0
            FadeTimerSub.Enabled = False
        End If

        blnTuukoku = False
    End Sub

    '音量上げる
    Private Sub btnVUp_Click() Handles btnVUp.Click
        VolumeUp()
    End Sub

    '一つ上の音量に変更。ただし２重３重のボタン操作で100を越える事がある。
    Private Sub VolumeUp()
        '再生中の音楽を上へ
        If MusicPlayer.IsPlaying = True Then
            ' A volume above 95 snaps to 100 instead of adding 5, so 97 becomes 100, and 95
            ' reaches 100 by the normal step.
            If MusicPlayer.Volume > 95 Then
                MusicPlayer.Volume = 100
            Else
                MusicPlayer.Volume += 5
            End If
            MediaP = MusicPlayer
            ' While the sub player is also playing, the main fade timer keeps running, so a volume
            ' step during a crossfade does not cancel the fade. With the main player alone, a
            ' manual step stops its fade.
            If MusicPlayerSub.IsPlaying Then
            Else

                FadeTimerMain.Enabled = False
            End If

        End If

        ' One click can step both players. When both are playing, MediaP ends on the sub player
        ' because it is handled last.
        If MusicPlayerSub.IsPlaying = True Then
            If MusicPlayerSub.Volume > 95 Then
                MusicPlayerSub.Volume = 100

            Else

                MusicPlayerSub.Volume += 5
            End If

            MediaP = MusicPlayerSub
            If MusicPlayer.IsPlaying Then
            Else
                FadeTimerSub.Enabled = False
            End If
        End If
        ' 再生中の音量を取得して設定
        Try
            ' The trackbar follows MediaP, clamped to 0–100. If neither player is playing, MediaP
            ' is unchanged and the bar shows the volume of the player it last pointed to.
            If MediaP IsNot Nothing Then
                Dim vol As Integer = MediaP.Volume ' 0～100に正規化されている前提
                If vol < 0 Then vol = 0
                If vol > 100 Then vol = 100
                tbVolume.Value = vol
            End If
        Catch

        End Try

    End Sub

    'BGMで行える操作達
    '停止
    '一つ下へ
    '一つ上へ
    'フェードアウト

    Private Sub btnVDown_Click(sender As Object, e As EventArgs) Handles btnVDown.Click
        VolumeDown()
    End Sub

    '一つ下げる
    Private Sub VolumeDown()
        If MusicPlayer.IsPlaying = True Then
            ' A volume below 5 drops straight to 0, so 3 becomes 0 and 7 becomes 2. MediaP and the
            ' fade timers are handled as in VolumeUp.
            If MusicPlayer.Volume < 5 Then
                MusicPlayer.Volume = 0

            Else
                MusicPlayer.Volume -= 5
            End If
            MediaP = MusicPlayer
            If MusicPlayerSub.IsPlaying Then
            Else
                FadeTimerMain.Enabled = False
            End If
        End If

        If MusicPlayerSub.IsPlaying = True Then
            If MusicPlayerSub.Volume < 5 Then
                MusicPlayerSub.Volume = 0
            Else
                MusicPlayerSub.Volume -= 5
            End If
            MediaP = MusicPlayerSub
            If MusicPlayer.IsPlaying Then
            Else
                FadeTimerSub.Enabled = False
            End If
        End If
        ' 再生中の音量を取得して設定
        Try
            If MediaP IsNot Nothing Then
                Dim vol As Integer = MediaP.Volume ' 0～100に正規化されている前提
                If vol < 0 Then vol = 0
                If vol > 100 Then vol = 100
                tbVolume.Value = vol
            End If
        Catch

        End Try

    End Sub

    '指定された再生音楽の音量に変更
    '各タイマー音量カット終了時、音量元戻し
    '各ボタン音量を一つ上げる・下げる
    '音量フェードアウト
    Private Sub UpdateVolumeBar()
        ' The bar takes the first source that applies. With blnTuukoku set, it takes the live
        ' volume of a playing MediaP. Otherwise it takes a running main fade, then a running sub
        ' fade. Failing those it shows intMediaPVolume while MediaP plays, or 0 when nothing
        ' plays. During a fade the bar therefore follows the fading player tick by tick.
        Try
            ' 音量カットや上げ下げの即時反映用
            If blnTuukoku Then
                If MediaP IsNot Nothing AndAlso MediaP.IsPlaying Then
                    tbVolume.Value = MediaP.Volume
                End If
                ' With blnTuukoku set and MediaP not playing, the bar is left as it is.
                Exit Sub
            End If

            ' メインフェードアウト中
            If FadeTimerMain.Enabled AndAlso MusicPlayer IsNot Nothing AndAlso
           MusicPlayer.IsPlaying Then
                tbVolume.Value = MusicPlayer.Volume
            ElseIf FadeTimerSub.Enabled AndAlso MusicPlayerSub IsNot Nothing AndAlso
               MusicPlayerSub.IsPlaying Then
                ' サブフェードアウト中
                tbVolume.Value = MusicPlayerSub.Volume
            Else
                ' タイマー停止中
                If MediaP IsNot Nothing AndAlso MediaP.IsPlaying Then
                    tbVolume.Value = intMediaPVolume
                Else
                    tbVolume.Value = 0
                End If
            End If

        Catch ex As Exception
            ' 必ずキャッチしてスルー
        End Try
    End Sub

    Private Sub tbVolume_Scroll(sender As Object, e As EventArgs) Handles tbVolume.Scroll

    End Sub

    Private Sub EnsureDatabase()
        ' Setting.sqlite3 in the application folder holds button data, tab names and the play
        ' history, and every database method in this file opens this same path.
        Dim dbPath = AppHelper.AppDir & "\Setting.sqlite3"

        Dim exists = IO.File.Exists(dbPath)
        ' A zero-byte file counts as missing because it holds no tables.
        Dim empty = exists AndAlso New IO.FileInfo(dbPath).Length = 0

        ' A missing or empty database is replaced by a copy of Setting_default.sqlite3 if that
        ' template exists. The method then returns without running the CREATE statements, so the
        ' template's tables are used as they are.
        If Not exists OrElse empty Then

            ' ゼロバイトが残っている可能性を考慮
            If empty Then
                Try
                    IO.File.Delete(dbPath)
                Catch
                End Try
            End If

            Dim defaultDb = AppHelper.AppDir & "\Setting_default.sqlite3"
            If IO.File.Exists(defaultDb) Then
                ' File.Copy without overwrite only succeeds once any empty file has been removed.
                IO.File.Copy(defaultDb, dbPath)
                Exit Sub
            End If

        End If

        ' 並列オープン対策（テーブルが無い場合だけ作成）

        Dim csb As New SqliteConnectionStringBuilder With {
            .DataSource = dbPath
        }
        ' Without a template, opening the connection creates the file, since Microsoft.Data.Sqlite
        ' opens in read-write-create mode by default. The IF NOT EXISTS statements add the three
        ' tables and leave existing tables and rows alone, so this can run on every start.
        Using conn As New SqliteConnection(csb.ConnectionString)
            conn.Open()
            Using cmd As New SqliteCommand(
                "CREATE TABLE IF NOT EXISTS MbData (ControlName TEXT PRIMARY KEY, fileNameFull TEXT, StartVol INTEGER, Title TEXT)",
                conn)
                cmd.ExecuteNonQuery()
            End Using

            Using cmd As New SqliteCommand(
                "CREATE TABLE IF NOT EXISTS TabName (TabID TEXT PRIMARY KEY, TabName TEXT)",
                conn)
                cmd.ExecuteNonQuery()
            End Using

            'これが重要 - テーブルがない場合は作成
            Using cmd As New SqliteCommand(
                "CREATE TABLE IF NOT EXISTS Log (PlayTime TEXT, Title TEXT, Filename TEXT)", conn)
                cmd.ExecuteNonQuery()
            End Using

        End Using
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' _isLoading stays set until the Finally below, so NudNumOfButton_ValueChanged does not
        ' write the value being loaded back to the settings.
        _isLoading = True
        Dim pattern As String

        NudNumOfButton.Value = My.Settings.NumberOfButton

        '保存済みのページの順番に並び替える処理
        PageTab.AllowDrop = True
        ' Saved tab order is applied by Name. Pages are indexed and removed, then re-added in
        ' saved order, and pages missing from the saved list follow in their previous order. Saved
        ' names with no matching page are skipped. Pages A, B, C with saved order C, A end up as
        ' C, A, B.
        If My.Settings.TabOrder IsNot Nothing AndAlso My.Settings.TabOrder.Count > 0 Then

            Dim TPColl As New Dictionary(Of String, TabPage)
            For Each tp As TabPage In PageTab.TabPages
                TPColl(tp.Name) = tp
            Next
            PageTab.TabPages.Clear()

            For Each tn As String In My.Settings.TabOrder
                If TPColl.ContainsKey(tn) Then
                    PageTab.TabPages.Add(TPColl(tn))
                    TPColl.Remove(tn)
                End If
            Next

            For Each tp As TabPage In TPColl.Values
                PageTab.TabPages.Add(tp)
            Next
        End If

        Try
            ' The database has to exist before SetTabName here and setMB after the Try read from
            ' it.
            EnsureDatabase()

            'ユーザーで設定を参考にカラーパタンのラジオボタンの位置を決める
            pattern = My.Settings.ColorPattern
            Select Case pattern
                Case "A"
                    RdColorPaternA.Checked = True
                Case "B"
                    RdColorPaternB.Checked = True
                Case "C"
                    RdColorPaternC.Checked = True
                Case "D"
                    RdColorPaternD.Checked = True
                Case "E"
                    RdColorPaternE.Checked = True
            End Select
            SetColorPattern()

            Me.Text = "競泳競技用ミュージックセレクターPortable　Version" & My.Application.Info.Version.ToString & "　by caltedor"

            Me.KeyPreview = True
            SetTabName()


            ' -- NAudio 用初期化 --
            _audioEngine = New WasapiExclusiveEngine()
            ' Both players share one engine. Each has its own PlaybackStopped handler, but both
            ' send FFT data to the same spectrum handler.
            MusicPlayer = New AudioPlayer(_audioEngine)
            MusicPlayerSub = New AudioPlayer(_audioEngine)

            AddHandler MusicPlayer.PlaybackStopped, AddressOf MusicPlayer_PlaybackStopped
            AddHandler MusicPlayerSub.PlaybackStopped, AddressOf MusicPlayerSub_PlaybackStopped

            ' 起動時は両プレーヤーを停止・ゼロ音量に
            MusicPlayer.Volume = 0
            MusicPlayerSub.Volume = 0
            PopulateAudioDevices()

            AddHandler MusicPlayer.FftCalculated, AddressOf OnFftDataReceived
            AddHandler MusicPlayerSub.FftCalculated, AddressOf OnFftDataReceived
            _spectrumPanel.StartAnimation()

            '時刻表示の変更箇所
            LblT1S.Text = Now.AddHours(1).ToString("HH:mm:00")
            LblTimer2.Text = "00:00"
            UseTimer()

            If Not String.IsNullOrWhiteSpace(My.Settings.MusicFolder) Then
                lblKakunin.Text = My.Settings.MusicFolder
            End If


            'ログを描く
            'ログの表示

            DtpLog.Value = Today


            DgvLog.DefaultCellStyle.Font = New Font(DgvLog.DefaultCellStyle.Font.FontFamily, 12)

            'ログのよこ幅を最適化
            DgvLog.Columns(0).DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
            DgvLog.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DgvLog.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DgvLog.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DgvLog.Width = PageTab.TabPages("Log").Width - 40

            Me.Activate()
            Me.BringToFront()

        Finally
            ' The Finally clears _isLoading even when a step above throws, and the exception still
            ' leaves the Load handler.
            _isLoading = False
        End Try

        'フェードタイム設定
        tbFade.Value = My.Settings.FadeTime
        'タイマーの表示・非表示
        CbxTimer.Checked = My.Settings.UseTimer
        'もしボタン音量設定を固定にした場合は、その設定が登録される。
        'nudCutを設定が半分になるボリュームに設定する
        nudCut.Value = My.Settings.DownVolume

        ' setMB builds the buttons from the count loaded into NudNumOfButton above. UseTimer runs
        ' again because CbxTimer now holds the saved setting.
        Call setMB()
        UseTimer()

    End Sub

    Private Sub SetTabName()
        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"

        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()
            'テーブルの作成
            Dim SCS4 As String = "CREATE TABLE IF NOT EXISTS TabName (TabID TEXT PRIMARY KEY,TabName TEXT)"
            ' CREATE IF NOT EXISTS does nothing when the table is already there.
            Using sqlcmd4 As New SqliteCommand(SCS4, conn)
                sqlcmd4.ExecuteNonQuery()
            End Using

            'テーブル読み込み
            Dim SCS1 As String = "SELECT * FROM TabName"
            Dim dt As New DataTable

            Using sqlcmd As New SqliteCommand(SCS1, conn)
                'SQL流すコードを短くするやつ
                FillDataTable(sqlcmd, dt)

            End Using


            ' Stored rows rename tabs by TabID, which is the page's Name. With no rows, the table
            ' is filled with each page's current Name and Text, leaving out HowToUse and Log, so
            ' later starts take the renaming branch.
            If dt.Rows.Count > 0 Then
                For Each drr As DataRow In dt.Rows
                    PageTab.TabPages(drr("TabID").ToString()).Text = drr("TabName").ToString()
                Next
            Else
                For Each tp As TabPage In PageTab.TabPages
                    If tp.Name = "HowToUse" Or tp.Name = "Log" Then
                        Continue For
                    End If
                    'テーブルへの書き込み
                    Using cmd As New SqliteCommand("INSERT INTO TabName VALUES(@TabID, @TabName)", conn)
                        cmd.Parameters.AddWithValue("@TabID", tp.Name)
                        cmd.Parameters.AddWithValue("@TabName", tp.Text)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End If
            conn.Close()
        End Using

    End Sub

    Private Sub SaveTabName()
        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"

        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()

            'テーブルの既存データの更新
            For Each tp As TabPage In PageTab.TabPages
                If tp.Name = "HowToUse" Or tp.Name = "Log" Then
                    Continue For
                End If
                Using sqlcmd As New SqliteCommand("UPDATE TabName SET TabName = @TabName WHERE TabID = @TabID", conn)
                    sqlcmd.Parameters.AddWithValue("@TabName", tp.Text)
                    sqlcmd.Parameters.AddWithValue("@TabID", tp.Name)
                    sqlcmd.ExecuteNonQuery()
                End Using
            Next

            conn.Close()
        End Using

    End Sub

    ''' <summary>
    ''' 再生履歴：再生した時刻、タイトル、ファイル名（またはフォルダ名）を記録する
    ''' </summary>
    Private Sub WriteLog(MB As MusicButton)
        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"

        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()
            Using cmd As New SqliteCommand("INSERT INTO Log (PlayTime, Title, Filename) VALUES (@PlayTime, @Title, @Filename)", conn)
                ' PlayTime is stored as text in a fixed year-month-day, 24-hour form. Sorting the
                ' text therefore sorts by time, and all of one day's rows share the prefix the log
                ' view matches.
                cmd.Parameters.AddWithValue("@PlayTime", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Title", MB.Title)
                ' Filename keeps only the text after the last backslash, which for a folder button
                ' is the folder's own name. A path with no backslash is kept whole, since
                ' LastIndexOf returns −1.
                cmd.Parameters.AddWithValue("@Filename", MB.FileNameFull.Substring(MB.FileNameFull.LastIndexOf("\") + 1))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' 選んだ日の再生履歴を古い順に表示する
    ''' </summary>
    Private Sub DtpLog_ValueChanged(sender As Object, e As EventArgs) Handles DtpLog.ValueChanged
        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"

        ' PlayTime is typed as a date so that the format set on column 0 applies. The grid keeps
        ' one table, refilled for each day, so the column styles set in Main_Load stay.
        Dim dt As DataTable = TryCast(DgvLog.DataSource, DataTable)
        If dt Is Nothing Then
            dt = New DataTable
            dt.Columns.Add("PlayTime", GetType(Date))
            dt.Columns.Add("Title", GetType(String))
            dt.Columns.Add("Filename", GetType(String))
            DgvLog.DataSource = dt
        End If
        ' Clear removes the rows but keeps the columns, so each day's rows replace the last day's
        ' in the same bound table.
        dt.Clear()

        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()
            Using cmd As New SqliteCommand("SELECT PlayTime, Title, Filename FROM Log WHERE PlayTime LIKE @Day ORDER BY PlayTime", conn)
                ' The filter is the picked date in WriteLog's format followed by %. LIKE matches
                ' every entry of that day, and ORDER BY lists them oldest first.
                cmd.Parameters.AddWithValue("@Day", DtpLog.Value.ToString("yyyy-MM-dd") & "%")
                FillDataTable(cmd, dt)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' タブを開いたときに、その後の再生も含めて選んだ日の履歴を表示し直す
    ''' </summary>
    Private Sub Log_Enter(sender As Object, e As EventArgs) Handles Log.Enter
        DtpLog_ValueChanged(sender, e)
    End Sub

    ''' <summary>
    ''' 再生履歴を全消去する
    ''' </summary>
    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles BtnDelete.Click
        If MessageBox.Show("再生履歴をすべて消去します。よろしいですか？", "全消去", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"

        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()
            Using cmd As New SqliteCommand("DELETE FROM Log", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Refilling the grid shows the now-empty history.
        DtpLog_ValueChanged(sender, e)
    End Sub

    ''' <summary>
    ''' 表示中の再生履歴を見出し付きでCSVファイル（UTF-8）に書き出す
    ''' </summary>
    Private Sub BtnCSV_Click(sender As Object, e As EventArgs) Handles BtnCSV.Click
        Using sfd As New SaveFileDialog
            sfd.FileName = "Log_" & DtpLog.Value.ToString("yyyyMMdd") & ".csv"
            sfd.Filter = "CSVファイル (*.csv)|*.csv"
            If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub

            ' Every field is quoted, so titles with commas or quotes stay one field. Each value is
            ' written as the grid shows it.
            Dim quote = Function(s As String) """" & s.Replace("""", """""") & """"
            Dim lines As New List(Of String)
            lines.Add(String.Join(",", DgvLog.Columns.Cast(Of DataGridViewColumn).Select(Function(c) quote(c.HeaderText))))
            For Each row As DataGridViewRow In DgvLog.Rows
                ' The grid's blank new-row line, if shown, is not exported.
                If row.IsNewRow Then Continue For
                lines.Add(String.Join(",", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) quote(CStr(c.FormattedValue)))))
            Next
            ' WriteAllLines replaces any existing file, and Encoding.UTF8 writes a byte-order mark
            ' first.
            System.IO.File.WriteAllLines(sfd.FileName, lines, System.Text.Encoding.UTF8)
        End Using
    End Sub

    Private Sub NudNumOfButton_ValueChanged(sender As Object, e As EventArgs) Handles NudNumOfButton.ValueChanged
        ' Main_Load sets the value from the setting itself.
        If _isLoading Then Exit Sub
        ' Only the setting changes here. The buttons are rebuilt when setMB runs and reads the
        ' count.
        My.Settings.NumberOfButton = CInt(NudNumOfButton.Value)
    End Sub

    ''' <summary>
    ''' 終了時にタブの並び順を保存し、オーディオエンジンを止める
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every page Name, HowToUse and Log included, is saved in its current order for Main_Load
        ' to restore.
        Dim order As New System.Collections.Specialized.StringCollection
        For Each tp As TabPage In PageTab.TabPages
            order.Add(tp.Name)
        Next
        My.Settings.TabOrder = order

        ' The null-conditional call skips StopEngine when Main_Load never created the engine.
        _audioEngine?.StopEngine()
    End Sub

    Private Sub setMB()
        '状態：読込済
        Dim FlmColl As New List(Of FlowLayoutPanel)
        Dim dt As New DataTable


        tbxEnsou.BackColor = colNowPlaying
        tbxFolder.BackColor = colFolder
        tbxMada.BackColor = colNoFile
        tbxTouroku.BackColor = colFile

        'MusicButtonコントロールをFlowLayoutPanelに載せる処理
        For Each Page As TabPage In PageTab.TabPages
            ' Only controls whose type is exactly FlowLayoutPanel and that sit directly on a tab
            ' page are collected, so nested panels and derived types are not.
            For Each ctrl As Control In Page.Controls
                If ctrl.GetType Is GetType(FlowLayoutPanel) Then
                    FlmColl.Add(CType(ctrl, FlowLayoutPanel))
                End If
            Next
        Next

        '状態：FlmColl 読込成功
        For Each flm In FlmColl
            ' Each panel is emptied and refilled so that its buttons match the current
            ' NudNumOfButton.Value.
            flm.Controls.Clear()
            'コントロール名の取得
            Dim FLMName As String = flm.Name
            For i = 1 To Convert.ToInt32(NudNumOfButton.Value)
                ' Each button is named after its panel plus a two-digit number, so panel One gets
                ' One01, One02 and so on. These names are the ControlName keys in MbData.
                Dim mb As New MusicButton
                'コントロール名の登録（変数FLMName＋番号）
                mb.Name = String.Format("{0}{1:00}", FLMName, i) 'One,Two,Three,Four,Five
                'ボタンにNoを追加
                mb.LblNo.Text = String.Format("{0:00}", i)


                'コレクションへ追加
                flm.Controls.Add(mb)
                ' Assigning by key replaces any earlier entry with the same name instead of
                ' throwing.
                DicMB(mb.Name) = mb
            Next
        Next

        '状態：flm.Controls へのMusicButton.name 設定 読込完了

        'MusicButtonの保存情報を引き出す
        Dim constr As New SqliteConnectionStringBuilder
        constr.DataSource = AppHelper.AppDir & "\Setting.sqlite3"


        Using conn As New SqliteConnection(constr.ConnectionString)
            conn.Open()

            Dim SCS2 As String = "SELECT * FROM MbData"

            Using sqlcmd As New SqliteCommand(SCS2, conn)
                FillDataTable(sqlcmd, dt)
            End Using

            conn.Close()
        End Using

        '状態：登録データの読込完了

        'DBの情報をMusicButtonへ適用する。
        For Each drr As DataRow In dt.Rows

            ' Rows are matched to buttons by ControlName. Rows whose button was not created, such
            ' as numbers above the current button count, are ignored.
            Dim CN As String = drr("ControlName").ToString()

            'The Control Is there?
            If DicMB.ContainsKey(CN) Then
                ' A row whose values cannot be applied, such as a NULL StartVol that CInt rejects,
                ' is skipped on its own while the other rows still load.
                Try
                    Dim sMB As MusicButton = DicMB(CN)

                    sMB.FileNameFull = drr("fileNameFull").ToString
                    sMB.Vol = CInt(drr("StartVol"))
                    sMB.Title = drr("Title").ToString
                    sMB.ResetColor()

                Catch ex As Exception

                End Try


            End If

        Next

        '背景色全員設定
        For Each pMB In DicMB.Values
            ' ResetColor runs for every button, so buttons with no stored row also get their
            ' colour.
            pMB.ResetColor()
        Next

        '状態：Musicbuttonへの設定完了

        '後は基本色の設定
        colB = btnVolCut.BackColor
        colF = btnVolCut.ForeColor
    End Sub


End Class
