' Colours and owner-draws the page tabs, handles stops of the two AudioPlayer instances, and runs
' folder playback by starting each selected list entry on whichever player is not MediaP, while
' TimerChange advances the list near a track's end. A stop is run on the UI thread by AfterStop or
' AfterStopSub. Each clears that player's tile field, recolours all tiles through HyoujiReset, and
' lets TryStopEngine stop the engine once neither player is playing. Tile files are copied into
' MusicData\<tile name>, and tile settings are upserted into SQLite. A clock counts toward a
' target time, and TmrCD runs a countdown set with buttons.
Imports Microsoft.Data.Sqlite
Imports NAudio.CoreAudioApi
Imports NAudio.Wave

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Each tab except the last two gets a background from the palette of the checked radio button,
    ''' picked by tab index modulo the palette size. Pattern A has 5 colours and the others have 6.
    ''' With pattern A, tab 7 gets 7 Mod 5 = 2, the third colour; with pattern B it gets 7 Mod 6 =
    ''' 1, the second. If no button is checked, nothing changes.
    ''' </summary>
    Private Sub SetColorPattern()
        If RdColorPaternA.Checked Then
            ' The upper bound Count - 3 stops before the last two tabs. With 4 tabs only indices 0
            ' and 1 are coloured, and with 2 or fewer the loop does not run.
            For iTab As Integer = 0 To PageTab.TabPages.Count - 3
                Dim intPageMod As Integer = iTab Mod 5
                Select Case intPageMod
                    Case 0
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#93EE81")
                    Case 1
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#47D4C4")
                    Case 2
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#F363B1")
                    Case 3
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FDBF3B")
                    Case 4
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#F7F570")
                End Select
            Next
        End If
        If RdColorPaternB.Checked Then
            For iTab As Integer = 0 To PageTab.TabPages.Count - 3
                Dim intPageMod As Integer = iTab Mod 6
                Select Case intPageMod
                    Case 0
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#70E1CF")
                    Case 1
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#ACEBD9")
                    Case 2
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FFEAD4")
                    Case 3
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#F9D4BA")
                    Case 4
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#F7ABBE")
                    Case 5
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FFD6DC")
                End Select
            Next
        End If
        If RdColorPaternC.Checked Then
            For iTab As Integer = 0 To PageTab.TabPages.Count - 3
                Dim intPageMod As Integer = iTab Mod 6
                Select Case intPageMod
                    Case 0
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#01CBFE")
                    Case 1
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#66E1FE")
                    Case 2
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#B1FFFF")
                    Case 3
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FFCC1E")
                    Case 4
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FFFBBA")
                    Case 5
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#009EDA")
                End Select
            Next
        End If

        If RdColorPaternD.Checked Then
            For iTab As Integer = 0 To PageTab.TabPages.Count - 3
                Dim intPageMod As Integer = iTab Mod 6
                Select Case intPageMod
                    Case 0
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#B3D36D")
                    Case 1
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FEF5BA")
                    Case 2
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#E8B8A4")
                    Case 3
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#C39E8F")
                    Case 4
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#FDDFD3")
                    Case 5
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#8FC320")
                End Select
            Next
        End If

        If RdColorPaternE.Checked Then
            For iTab As Integer = 0 To PageTab.TabPages.Count - 3
                Dim intPageMod As Integer = iTab Mod 6
                Select Case intPageMod
                    Case 0
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#C49AC7")
                    Case 1
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#EFA8C8")
                    Case 2
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#F4EA8F")
                    Case 3
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#B6E284")
                    Case 4
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#6CD9A9")
                    Case 5
                        PageTab.TabPages(iTab).BackColor = ColorTranslator.FromHtml("#5DB9CF")
                End Select
            Next
        End If
    End Sub

    Private Sub ClearFolderPlaybackState()

        ' The folder tile drops its now-playing color, which HyoujiReset kept while it was set.
        playMbFol?.ResetColor()
        ' lbxMList_SelectedIndexChanged and TimerChange_Tick both exit when playMbFol is Nothing,
        ' so clearing it ends folder auto-advance.
        playMbFol = Nothing
        LastMusic = String.Empty

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the main player stops. It silences the main player and stops its
    ''' fade and remaining-time timers, then decides which player the slider and TimerChange follow.
    ''' </summary>
    Private Sub AfterStop()

        '■全てのプレーヤが止まっていたらリセットする。
        MusicPlayer.Volume = 0
        FadeTimerMain.Enabled = False
        TmrRestMain.Enabled = False

        ' PlayMbMain must be cleared before HyoujiReset, or the stopped tile would keep the
        ' now-playing colour.
        PlayMbMain = Nothing
        If MusicPlayerSub IsNot Nothing Then
            If MusicPlayerSub.IsPlaying Then
                ' If the sub player is still running, it becomes MediaP, so TimerChange_Tick keeps
                ' tracking the track that is still audible.
                MediaP = MusicPlayerSub
            End If
        End If
        HyoujiReset()

        ' The stored level is clamped to 0..100 before it reaches the slider, so 130 shows as 100.
        ' Any exception here is swallowed so that TryStopEngine below still runs.
        Try
            '■中断されたトラックがあればそのレベルに戻す
            If MusicPlayerSub IsNot Nothing Then
                If MusicPlayerSub.IsPlaying Then
                    Dim vol As Integer = intMediaPVolume
                    If vol < 0 Then vol = 0
                    If vol > 100 Then vol = 100
                    tbVolume.Value = vol
                Else
                    tbVolume.Value = 0
                End If
            Else
                tbVolume.Value = 0
            End If
        Catch ex As Exception

        End Try
        ' This does anything only when both players are idle.
        TryStopEngine()


    End Sub

    ''' <summary>
    ''' Mirror of AfterStop for the sub player. It clears PlayMbSub and its timers, and hands MediaP
    ''' to the main player if that one is still playing.
    ''' </summary>
    Private Sub AfterStopSub()

        '■全てのプレーヤが止まっていたらリセットする。
        MusicPlayerSub.Volume = 0
        FadeTimerSub.Enabled = False
        TmrRestSub.Enabled = False

        PlayMbSub = Nothing
        If MusicPlayer IsNot Nothing Then
            If MusicPlayer.IsPlaying Then
                MediaP = MusicPlayer
            End If
        End If
        HyoujiReset()

        Try
            '■中断されたトラックがあればそのレベルに戻す
            If MusicPlayer IsNot Nothing Then
                If MusicPlayer.IsPlaying Then
                    Dim vol As Integer = intMediaPVolume
                    If vol < 0 Then vol = 0
                    If vol > 100 Then vol = 100
                    tbVolume.Value = vol
                Else
                    tbVolume.Value = 0
                End If
            Else
                tbVolume.Value = 0
            End If
        Catch ex As Exception

        End Try

        ' Called last so that the slider and tile colours are already settled when the engine may
        ' be stopped.
        TryStopEngine()


    End Sub

    ''' <summary>
    ''' Both players are read without a Nothing check, so both must exist by the time a stop is
    ''' handled. While either plays, the engine stays up and the device list stays locked.
    ''' </summary>
    Private Sub TryStopEngine()

        If MusicPlayer.IsPlaying Then Exit Sub
        If MusicPlayerSub.IsPlaying Then Exit Sub

        ClearFolderPlaybackState()
        _audioEngine?.StopEngine()
        ' The output device can be chosen again only once playback has fully stopped.
        cmbAudioDevice.Enabled = True

    End Sub

    ''' <summary>
    ''' Every tile in DicMB is repainted. A tile referenced by PlayMbMain, PlayMbSub or playMbFol
    ''' keeps colNowPlaying on its start button, and every other tile is reset. Callers clear the
    ''' stopped player's field first, so that tile falls into the reset branch.
    ''' </summary>
    Private Sub HyoujiReset()

        For Each mb As MusicButton In DicMB.Values
            If mb Is PlayMbMain Or mb Is PlayMbSub Or mb Is playMbFol Then
                mb.StartButton.BackColor = colNowPlaying
            Else
                mb.ResetColor()
            End If
        Next

    End Sub

    ''' <summary>
    ''' The list layout is index 0 for the default-device placeholder text, then one MMDevice per
    ''' active render endpoint. The selection handler depends on this layout.
    ''' </summary>
    Private Sub PopulateAudioDevices()
        cmbAudioDevice.Items.Clear()
        cmbAudioDevice.Items.Add("規定のデバイス")  ' index 0 = デフォルト

        Using enumerator As New MMDeviceEnumerator
            For Each device In enumerator.EnumerateAudioEndPoints(
                            DataFlow.Render, DeviceState.Active)
                cmbAudioDevice.Items.Add(device)
            Next
        End Using

        ' Selecting index 0 raises SelectedIndexChanged. If the engine does not exist yet, the
        ' handler returns without effect.
        cmbAudioDevice.SelectedIndex = 0
    End Sub

    Private Sub cmbAudioDevice_SelectedIndexChanged(
        sender As Object, e As EventArgs) _
    Handles cmbAudioDevice.SelectedIndexChanged

        ' Selections made while no engine exists are not applied here.
        If _audioEngine Is Nothing Then Exit Sub

        ' Both the placeholder (0) and no selection (-1) set SelectedDevice to Nothing, the choice
        ' the placeholder text names as the default device.
        If cmbAudioDevice.SelectedIndex <= 0 Then
            _audioEngine.SelectedDevice = Nothing
        Else
            _audioEngine.SelectedDevice = CType(
            cmbAudioDevice.SelectedItem, MMDevice)
        End If
    End Sub

    ''' <summary>
    ''' PlaybackStopped may arrive off the UI thread. BeginInvoke queues AfterStop on the UI thread,
    ''' because AfterStop touches controls, and returns without waiting.
    ''' </summary>
    Private Sub MusicPlayer_PlaybackStopped(
    sender As Object, e As StoppedEventArgs)

        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() AfterStop())
            Exit Sub
        End If

        AfterStop()

    End Sub

    ''' <summary>
    ''' Same marshalling as MusicPlayer_PlaybackStopped, routed to AfterStopSub.
    ''' </summary>
    Private Sub MusicPlayerSub_PlaybackStopped(
sender As Object, e As StoppedEventArgs)

        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub() AfterStopSub())
            Exit Sub
        End If

        AfterStopSub()

    End Sub


    Private Sub OnFftDataReceived(sender As Object, e As FftEventArgs)

        ' With no spectrum panel the FFT result is dropped.
        _spectrumPanel?.UpdateSpectrum(e.Result)

    End Sub


    ''' <summary>
    ''' Starts the selected folder entry on whichever player is not MediaP, so consecutive tracks
    ''' alternate between the two players. With MediaP on the main player, the track goes to the sub
    ''' player, and the next selection goes back to main. When MediaP is Nothing, the Else branch
    ''' runs and main is used.
    ''' </summary>
    Private Sub lbxMList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbxMList.SelectedIndexChanged

        '■再生中でなければ何もしない
        If playMbFol Is Nothing Then Exit Sub
        If lbxMList.Items.Count = 0 Then Exit Sub
        If lbxMList.SelectedIndex < 0 Then Exit Sub

        '■選択中のファイルを開始する。
        Dim sSelect As cList = TryCast(lbxMList.Items(lbxMList.SelectedIndex), cList)

        If sSelect Is Nothing Then Exit Sub

        ' The outgoing player is set to the volume recorded when its track started, and its fade
        ' timer is started from there. With no record, it is silenced and its fade timer is
        ' stopped.
        If MediaP Is MusicPlayer Then
            If MainFadeTarget IsNot Nothing Then
                MusicPlayer.Volume = MainFadeTarget.Vol
                FadeTimerMain.Enabled = True
            Else
                FadeTimerMain.Enabled = False
                MusicPlayer.Volume = 0
            End If

            '■フェイド中のフェイドは切る
            FadeTimerSub.Enabled = False
            MusicPlayerSub.Volume = sSelect.Vol
            ' intMediaPVolume holds the track's level, which AfterStop and TimerChange_Tick later
            ' put back on the slider.
            intMediaPVolume = sSelect.Vol

            ' The volume is set before Play so that the track starts at its own level.
            MusicPlayerSub.Play(sSelect.FName)
            MediaP = MusicPlayerSub

            '■フェイド目標を記録
            SubFadeTarget = New cList With {.FName = sSelect.FName, .Vol = sSelect.Vol}
        Else
            ' Mirror of the branch above, with the sub player outgoing and the main player taking
            ' the new track.
            If SubFadeTarget IsNot Nothing Then
                MusicPlayerSub.Volume = SubFadeTarget.Vol
                FadeTimerSub.Enabled = True
            Else
                FadeTimerSub.Enabled = False
                MusicPlayerSub.Volume = 0
            End If

            '■フェイド中のフェイドは切る
            FadeTimerMain.Enabled = False
            MusicPlayer.Volume = sSelect.Vol
            intMediaPVolume = sSelect.Vol

            MusicPlayer.Play(sSelect.FName)
            MediaP = MusicPlayer

            '■フェイド目標を記録
            MainFadeTarget = New cList With {.FName = sSelect.FName, .Vol = sSelect.Vol}

        End If
        ' Both fields take the folder tile's volume, not the volume of the selected track.
        intPlayVol = playMbFol.Vol
        intVolCut = playMbFol.Vol
        ' TimerChange polls the new track's position to advance the list near its end.
        TimerChange.Enabled = True

    End Sub

    ''' <summary>
    ''' Each failed precondition disables the timer, so only a new list selection restarts it. When
    ''' duration or position cannot be read, the slider shows MediaP's clamped volume and the tick
    ''' ends early.
    ''' </summary>
    Private Sub TimerChange_Tick(sender As Object, e As EventArgs) Handles TimerChange.Tick

        If MediaP Is Nothing Then
            TimerChange.Enabled = False
            Exit Sub
        End If

        If playMbFol Is Nothing Then
            TimerChange.Enabled = False
            Exit Sub
        End If

        If lbxMList.Items.Count = 0 Then
            TimerChange.Enabled = False
            Exit Sub
        End If

        If lbxMList.SelectedIndex < 0 Then
            TimerChange.Enabled = False
            Exit Sub
        End If

        Dim wMp As AudioPlayer = MediaP
        Dim dblDuration As Double = 0
        Dim dblPosition As Double = 0

        Try
            dblDuration = wMp.Duration
            dblPosition = wMp.CurrentPosition
        Catch ex As Exception

            Try

                If MediaP IsNot Nothing Then
                    Dim vol As Integer = MediaP.Volume
                    If vol < 0 Then vol = 0
                    If vol > 100 Then vol = 100
                    tbVolume.Value = vol

                End If
            Catch

            End Try

            Exit Sub

        End Try

        ' Advances when fewer than 8 units remain and at least 60 have played, in the units the
        ' remaining-time display treats as seconds. For duration 200 and position 193, 7 < 8 and
        ' 193 >= 60, so the list advances. A track of 50 never advances, because its position
        ' never reaches 60.
        If dblDuration - dblPosition < 8 Then
            If dblPosition >= 60 Then
                Dim count As Integer = lbxMList.Items.Count
                Dim cur As Integer = lbxMList.SelectedIndex
                ' The last entry wraps to the first: with 5 items, index 4 becomes 0. The change
                ' raises lbxMList_SelectedIndexChanged, which starts the entry on the other player
                ' and makes it MediaP. The next tick therefore reads a position near zero and does
                ' not advance again.
                Dim nextIndex As Integer = If(cur < count - 1, cur + 1, 0)
                lbxMList.SelectedIndex = nextIndex
            End If
        End If


        Try
            ' The slider source is chosen in priority order: blnTuukoku, a fading main player, a
            ' fading sub player, the current track's stored level, and finally 0. A value the
            ' slider rejects throws, is swallowed, and leaves the slider unchanged.
            If blnTuukoku Then
                If MediaP IsNot Nothing Then
                    If MediaP.IsPlaying Then
                        tbVolume.Value = MediaP.Volume
                    End If
                End If

            ElseIf FadeTimerMain.Enabled AndAlso MusicPlayer IsNot Nothing AndAlso MusicPlayer.IsPlaying Then
                '■メインプレーヤーがフェイド中ならメインの音量を追う
                tbVolume.Value = MusicPlayer.Volume

            ElseIf FadeTimerSub.Enabled AndAlso MusicPlayerSub IsNot Nothing AndAlso MusicPlayerSub.IsPlaying Then
                '■サブプレーヤーがフェイド中ならサブの音量を追う
                tbVolume.Value = MusicPlayerSub.Volume

            ElseIf MediaP IsNot Nothing AndAlso MediaP.IsPlaying Then
                tbVolume.Value = intMediaPVolume

            Else
                tbVolume.Value = 0

            End If

        Catch
        End Try

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' The Attention form is shown modally and the With block holds the only reference to it.
        With New Attention

            .ShowDialog()

        End With


    End Sub

    Private Sub PageTab_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PageTab.MouseDoubleClick
        ' The check uses the caption, so any tab later renamed to one of these two captions is
        ' locked from then on too.
        If PageTab.SelectedTab.Text = "使い方・設定" Or PageTab.SelectedTab.Text = "再生履歴" Then
            MessageBox.Show("この名前は変更できません。")
            Exit Sub

        End If

        Dim sDisp As String = InputBox("このページを使用する場面の説明を入力してください。", "New Page Title", PageTab.SelectedTab.Text)

        ' A String compared with Nothing in VB equals an empty string, so both Cancel and an empty
        ' entry leave the caption unchanged.
        If sDisp = Nothing Then
            Exit Sub
        End If

        ' The new caption is applied first and then SaveTabName is called.
        PageTab.SelectedTab.Text = sDisp
        SaveTabName()

    End Sub

    '■入力されたファイルにサポートしたmp3/ wmaが含まれるか。
    Public Function IsMusic(ByVal FName As String) As Boolean

        '■mp3でも、wmaでも、wavでもOK
        Return FName.ToLower().EndsWith("mp3") OrElse FName.ToLower().EndsWith("wma") OrElse FName.ToLower().EndsWith("wav")

    End Function

    '■ファイルをプログラムの配下にコピーする。
    Public Function CopyToProgramDir(ByVal OrgFileName As String, ByVal MbName As String, ByVal blnDir As Boolean) As String

        ' NewName is only built to serve as the copy destination; the caller receives FName.
        Dim NewName As String = ""     '■コピー先
        Dim FName As String

        '■対象ディレクトリが存在しなければ作成する。
        Dim sTo As String = AppHelper.AppDir + "\" + "MusicData"
        ' The MusicData root is created on first use so that the per-tile directory below can be
        ' made inside it.
        If My.Computer.FileSystem.DirectoryExists(sTo) = False Then
            My.Computer.FileSystem.CreateDirectory(sTo)
        End If

        sTo += "\"

        ' Each tile gets its own directory named after MbName. For MbName MB12 and C:\m\x.mp3, the
        ' copy lands at AppDir\MusicData\MB12\x.mp3 and the function returns x.mp3.
        sTo += MbName

        '■存在すれば削除する
        If My.Computer.FileSystem.DirectoryExists(sTo) Then
            ' Any earlier copy for this tile is removed first, so the directory holds only the new
            ' file or folder.
            DeleteDirectoryForce(sTo)
        End If

        My.Computer.FileSystem.CreateDirectory(sTo)

        If blnDir Then     '■フォルダごとコピーする
            ' The name after the last backslash (or slash, as dialogs under Mono give) is kept.
            ' C:\a\b.mp3 gives b.mp3. With neither, the index is 0 and the whole string is used.
            Dim intLastDir As Integer = OrgFileName.LastIndexOfAny({"\"c, "/"c}) + 1
            FName = OrgFileName.Substring(intLastDir)
            NewName = sTo & "\" & FName
            Try
                My.Computer.FileSystem.CopyDirectory(OrgFileName, NewName)
            Catch ex As Exception
                ' On failure the tile directory has already been emptied and recreated, so the
                ' previous copy is gone even though the new one was not made.
                FName = "Error"
            End Try

        Else   '■ファイル単体をコピーする
            Dim intLastDir As Integer = OrgFileName.LastIndexOfAny({"\"c, "/"c}) + 1
            FName = OrgFileName.Substring(intLastDir)
            NewName = sTo & "\" & FName
            Try
                My.Computer.FileSystem.CopyFile(OrgFileName, NewName)
            Catch ex As Exception
                FName = "Error"
            End Try
        End If

        ' The bare name is returned, not the full destination path, or "Error" when the copy failed.
        Return FName


    End Function

    ''' <summary>
    ''' Removes MusicData\&lt;MbName&gt; and everything in it, and does nothing if it is absent. The
    ''' MusicData root itself is kept.
    ''' </summary>
    Public Sub Delete_ProgramDir(ByVal MbName As String)

        Dim sTo As String = AppHelper.AppDir + "\" + "MusicData"

        sTo += "\"

        sTo += MbName

        '■存在すれば削除する
        If My.Computer.FileSystem.DirectoryExists(sTo) Then
            My.Computer.FileSystem.DeleteDirectory(sTo, FileIO.DeleteDirectoryOption.DeleteAllContents)

        End If

    End Sub

    ''' <summary>
    ''' The selected tab header is painted in its page's BackColor, and other headers in the system
    ''' control colour. Text is centred in a 12-point font of the event's typeface.
    ''' </summary>
    Private Sub PageTab_DrawItem(sender As Object, e As DrawItemEventArgs) Handles PageTab.DrawItem
        Dim owner As TabControl = CType(sender, TabControl)


        Dim tabText As String = owner.TabPages(e.Index).Text

        ' フォントをここで生成
        Dim tabFont As New Font(e.Font.Name, 12)

        Dim brushText As Brush = Brushes.Black

        Dim brushBackground As Brush = Nothing
        Dim brushToDisposeBackground As SolidBrush = Nothing

        If e.Index = owner.SelectedIndex Then
            ' --- 選択中のタブ ---
            Dim tabBodyColor As Color = owner.TabPages(e.Index).BackColor

            ' 同じ色で background/body を塗る
            brushToDisposeBackground = New SolidBrush(tabBodyColor)
            brushBackground = brushToDisposeBackground

            ' 輝度計算（人間の目に近い式）
            Dim brightness As Double =
            0.299 * tabBodyColor.R +
            0.587 * tabBodyColor.G +
            0.114 * tabBodyColor.B

            ' Luma picks a readable text colour. For #009EDA, 0.299*0 + 0.587*158 + 0.114*218 ≈
            ' 117.6 < 128, so the text is white. For #93EE81 the result is about 198.4, so the
            ' text is black.
            If brightness < 128 Then
                brushText = Brushes.White
            Else
                brushText = Brushes.Black
            End If
        Else
            ' --- 非選択タブ ---
            brushBackground = SystemBrushes.Control
            brushText = Brushes.Black
        End If

        ' StringFormat をここで生成
        Dim sf As New StringFormat With {
        .Alignment = StringAlignment.Center,
        .LineAlignment = StringAlignment.Center
    }

        ' Only e.Bounds, the header rectangle, is painted; the page body keeps the BackColor set
        ' by SetColorPattern.
        e.Graphics.FillRectangle(brushBackground, e.Bounds)
        e.Graphics.DrawString(tabText, tabFont, brushText, e.Bounds, sf)

        ' Only the brush created here is disposed. Brushes.Black and SystemBrushes.Control are
        ' shared stock objects and are left alone.
        If brushToDisposeBackground IsNot Nothing Then
            brushToDisposeBackground.Dispose()
        End If
        tabFont.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' When a check moves between radio buttons in one group, both buttons raise CheckedChanged, so
    ''' one click runs this handler twice with the same outcome.
    ''' </summary>
    Private Sub ColorPatternChanged(sender As Object, e As EventArgs) Handles RdColorPaternA.CheckedChanged, RdColorPaternB.CheckedChanged, RdColorPaternC.CheckedChanged, RdColorPaternD.CheckedChanged, RdColorPaternE.CheckedChanged
        If RdColorPaternA.Checked Then
            TbxColorPattern.Text = "A"

        End If
        If RdColorPaternB.Checked Then
            TbxColorPattern.Text = "B"

        End If
        If RdColorPaternC.Checked Then
            TbxColorPattern.Text = "C"

        End If
        If RdColorPaternD.Checked Then
            TbxColorPattern.Text = "D"
        End If
        If RdColorPaternE.Checked Then
            TbxColorPattern.Text = "E"
        End If
        ' TbxColorPattern receives the pattern letter before the settings are saved.
        My.Settings.Save()
        SetColorPattern()
        ' Refresh makes DrawItem repaint the selected header in its new colour.
        PageTab.Refresh()


    End Sub

    Private Sub TmrNow_Tick() Handles TmrNow.Tick

        LblNow.Text = Now.ToString("HH:mm:ss")

        ' Date.Parse of the HH:mm:ss label gives that time on today's date. A target earlier in
        ' the day than now is therefore overdue, with no wrap past midnight: a target of 00:10 at
        ' 23:55 shows 23:45 overdue.
        Dim difTime As TimeSpan = Date.Parse(LblT1S.Text) - Now()

        ' Positive differences get one second added, so the whole-second display counts down
        ' without reaching zero early. For a target of 10:00:00 at 09:59:58.4, 1.6 s becomes 2.6 s
        ' and is shown as 00:00:02.
        If difTime > New TimeSpan(0) Then
            difTime += New TimeSpan(0, 0, 1)
        End If

        ' The custom TimeSpan format writes no sign, so an overdue time shows as elapsed time and
        ' only the red background marks it as negative.
        LblDiff1.Text = difTime.ToString("hh\:mm\:ss")

        ' Colours by time left: overdue is white on red, under 1 minute red, under 2 orange, under
        ' 3 blue, under 5 green, and anything else black.
        Select Case difTime
            Case Is < New TimeSpan(0)
                LblDiff1.ForeColor = Color.White
                LblDiff1.BackColor = Color.Red
            Case Is < New TimeSpan(0, 1, 0)
                LblDiff1.ForeColor = Color.Red
                LblDiff1.BackColor = Color.Transparent
            Case Is < New TimeSpan(0, 2, 0)
                LblDiff1.ForeColor = Color.Orange
                LblDiff1.BackColor = Color.Transparent
            Case Is < New TimeSpan(0, 3, 0)
                LblDiff1.ForeColor = Color.Blue
                LblDiff1.BackColor = Color.Transparent
            Case Is < New TimeSpan(0, 5, 0)
                LblDiff1.ForeColor = Color.Green
                LblDiff1.BackColor = Color.Transparent
            Case Else
                LblDiff1.ForeColor = Color.Black
                LblDiff1.BackColor = Color.Transparent
        End Select

    End Sub

    ''' <summary>
    ''' The +/- buttons move the target by 5 seconds, 1 minute or 10 minutes. Each re-formats the
    ''' result to a bare time, so 23:59:58 + 5 s becomes 00:00:03. The label is refreshed at once
    ''' rather than on the next tick.
    ''' </summary>
    Private Sub BtnT1P_Click(sender As Object, e As EventArgs) Handles BtnT1P.Click
        LblT1S.Text = Date.Parse(LblT1S.Text).AddSeconds(5).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub BtnT1PP_Click(sender As Object, e As EventArgs) Handles BtnT1PP.Click
        LblT1S.Text = Date.Parse(LblT1S.Text).AddMinutes(1).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub BtnT1PPP_Click(sender As Object, e As EventArgs) Handles BtnT1PPP.Click
        LblT1S.Text = Date.Parse(LblT1S.Text).AddMinutes(10).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub BtnT1M_Click(sender As Object, e As EventArgs) Handles BtnT1M.Click
        ' Subtraction wraps the same way: 00:00:02 - 5 s becomes 23:59:57.
        LblT1S.Text = Date.Parse(LblT1S.Text).AddSeconds(-5).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub BtnT1MM_Click(sender As Object, e As EventArgs) Handles BtnT1MM.Click
        LblT1S.Text = Date.Parse(LblT1S.Text).AddMinutes(-1).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub BtnT1MMM_Click(sender As Object, e As EventArgs) Handles BtnT1MMM.Click
        LblT1S.Text = Date.Parse(LblT1S.Text).AddMinutes(-10).ToString("HH:mm:ss")
        TmrNow_Tick()

    End Sub

    Private Sub CbxTimer_CheckedChanged(sender As Object, e As EventArgs) Handles CbxTimer.CheckedChanged
        ' The layout changes only while the settings tab HowToUse is selected.
        If PageTab.SelectedTab Is HowToUse Then
            UseTimer()


        End If
    End Sub

    ''' <summary>
    ''' Checking moves PageTab down from y=3 to y=129 and shrinks it by 126 = 129 - 3, so its bottom
    ''' edge stays put and space opens above. The Y guards make each direction run once, so a
    ''' repeated call does not shrink or grow the tab twice.
    ''' </summary>
    Private Sub UseTimer()
        If CbxTimer.Checked Then
            If PageTab.Location.Y = 3 Then
                PageTab.Location = New Point(PageTab.Location.X, 129)
                PageTab.Size = New Point(PageTab.Size.Width, PageTab.Size.Height - 126)
            End If

        Else
            If PageTab.Location.Y > 3 Then
                PageTab.Location = New Point(PageTab.Location.X, 3)
                PageTab.Size = New Point(PageTab.Size.Width, PageTab.Size.Height + 126)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Upserts the tile's row in Setting.sqlite3, keyed by ControlName. It tries an UPDATE first
    ''' and INSERTs only when no row matched.
    ''' </summary>
    Public Sub MBDataUpdate(ByVal MB As MusicButton)

        Dim builder As New SqliteConnectionStringBuilder()
        builder.DataSource = AppHelper.AppDir & "\Setting.sqlite3"
        Using cn As New SqliteConnection(builder.ConnectionString)

            Dim intLastDir As Integer = MB.FileNameFull.LastIndexOf("\") + 1
            Dim sFName = ""

            ' Only the part after the last backslash is stored: C:\x\y.mp3 gives y.mp3. A value
            ' without a backslash, or one ending in a backslash, is stored whole.
            If intLastDir > 0 AndAlso intLastDir < MB.FileNameFull.Length Then
                sFName = MB.FileNameFull.Substring(intLastDir)
            Else
                sFName = MB.FileNameFull
            End If

            Dim upSql As String =
                "UPDATE MbData " &
                "SET FileNameFull = @FileNameFull, StartVol = @StartVol, Title = @Title " &
                "WHERE ControlName = @ControlName"

            cn.Open()

            Using cm As New SqliteCommand(upSql, cn)
                cm.Parameters.AddWithValue("@FileNameFull", sFName)
                cm.Parameters.AddWithValue("@StartVol", MB.Vol)
                cm.Parameters.AddWithValue("@Title", MB.Title)
                cm.Parameters.AddWithValue("@ControlName", MB.Name)

                ' A return of 0 means no row has this ControlName yet.
                Dim rowsUpdated As Integer = cm.ExecuteNonQuery()

                ' ■更新行なし → INSERT
                If rowsUpdated = 0 Then
                    Dim insSql As String =
                        "INSERT INTO MbData (ControlName,FileNameFull,StartVol,Title) " &
                        "VALUES (@ControlName,@FileNameFull,@StartVol,@Title)"

                    Using insCmd As New SqliteCommand(insSql, cn)
                        insCmd.Parameters.AddWithValue("@ControlName", MB.Name)
                        insCmd.Parameters.AddWithValue("@FileNameFull", sFName)
                        insCmd.Parameters.AddWithValue("@StartVol", MB.Vol)
                        insCmd.Parameters.AddWithValue("@Title", MB.Title)
                        insCmd.ExecuteNonQuery()
                    End Using
                End If

                cn.Close()
            End Using
        End Using


    End Sub

    ''' <summary>
    ''' Shows the main track's remaining time on its tile as minutes:seconds. The timer disables
    ''' itself once the tile or player is gone. With duration 185.7 and position 10.2, rest is 175,
    ''' shown as 02:55. A failed read is swallowed and the label keeps its last text.
    ''' </summary>
    Private Sub TmrRestMain_Tick(sender As Object, e As EventArgs) Handles TmrRestMain.Tick

        If PlayMbMain Is Nothing Then
            TmrRestMain.Enabled = False
            Exit Sub
        End If

        If MusicPlayer Is Nothing Then
            TmrRestMain.Enabled = False
            Exit Sub
        End If

        Try
            Dim rest As Double = Math.Floor(MusicPlayer.Duration - MusicPlayer.CurrentPosition)

            PlayMbMain.LblRest.Visible = True
            PlayMbMain.LblRest.Text = $"{Math.Floor(rest / 60):00}:{(rest Mod 60):00}"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same display for the sub player's tile, driven by PlayMbSub and MusicPlayerSub.
    ''' </summary>
    Private Sub TmrRestSub_Tick(sender As Object, e As EventArgs) Handles TmrRestSub.Tick
        If PlayMbSub Is Nothing Then
            TmrRestSub.Enabled = False
            Exit Sub
        End If

        If MusicPlayerSub Is Nothing Then
            TmrRestSub.Enabled = False
            Exit Sub
        End If

        Try
            Dim rest As Double = Math.Floor(MusicPlayerSub.Duration - MusicPlayerSub.CurrentPosition)

            PlayMbSub.LblRest.Visible = True
            PlayMbSub.LblRest.Text = $"{Math.Floor(rest / 60):00}:{(rest Mod 60):00}"

        Catch ex As Exception
        End Try
    End Sub

    Private Sub HowToUse_Leave(sender As Object, e As EventArgs) Handles HowToUse.Leave

        ' Leaving the settings tab calls setMB.
        setMB()

    End Sub

    Private Sub BtnMin_Click(sender As Object, e As EventArgs) Handles BtnMin.Click, BtnSec.Click

        ' BtnMin steps by a minute, BtnSec by 5 seconds.
        Dim stepTime As TimeSpan = If(sender Is BtnSec, New TimeSpan(0, 0, 5), New TimeSpan(0, 1, 0))

        If My.Computer.Keyboard.ShiftKeyDown = True Then
            ' With Shift held, a step is removed only if at least one step remains, so the
            ' countdown never goes negative.
            If TimerCountDown >= stepTime Then
                TimerCountDown -= stepTime

            End If

        Else
            TimerCountDown += stepTime

        End If

        ' Any step clears the white-on-red state that TmrCD_Tick sets at zero. TmrCD stays stopped
        ' until BtnStartTimer is pressed again.
        LblTimer2.ForeColor = Color.Black
        LblTimer2.BackColor = Color.Transparent
        ' Whole minutes are shown, so 61 minutes displays as 61:00.
        LblTimer2.Text = $"{Math.Floor(TimerCountDown.TotalMinutes):00}:{TimerCountDown.Seconds:00}"

    End Sub

    ''' <summary>
    ''' カウントダウンの開始、動いている間に押すと停止
    ''' </summary>
    Private Sub BtnStartTimer_Click(sender As Object, e As EventArgs) Handles BtnStartTimer.Click
        ' The same button starts and pauses the countdown, and pausing keeps the remaining time.
        ' Starting at zero shows 00:00 in red on the first tick and stops again.
        TmrCD.Enabled = Not TmrCD.Enabled
    End Sub

    ''' <summary>
    ''' Takes off one second per tick, whatever the timer's interval. The guard stops the count at
    ''' zero, so it never goes negative: 00:03 becomes 00:02.
    ''' </summary>
    Private Sub TmrCD_Tick(sender As Object, e As EventArgs) Handles TmrCD.Tick

        If TimerCountDown > New TimeSpan(0) Then
            TimerCountDown -= New TimeSpan(0, 0, 1)
        End If
        LblTimer2.Text = $"{Math.Floor(TimerCountDown.TotalMinutes):00}:{TimerCountDown.Seconds:00}"

        ' At zero the countdown stops and shows the overdue colours of LblDiff1.
        If TimerCountDown <= New TimeSpan(0) Then
            TmrCD.Stop()
            LblTimer2.ForeColor = Color.White
            LblTimer2.BackColor = Color.Red
        End If

    End Sub

    Private Sub BtnReset_Click(sender As Object, e As EventArgs) Handles BtnReset.Click

        TmrCD.Stop()
        TimerCountDown = New TimeSpan(0)
        LblTimer2.ForeColor = Color.Black
        LblTimer2.BackColor = Color.Transparent
        ' At zero, mm\:ss gives 00:00, the same text the other displays produce.
        LblTimer2.Text = TimerCountDown.ToString("mm\:ss")

    End Sub

End Class
