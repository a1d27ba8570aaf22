' Provides drag-reordering of PageTab headers, keyboard and button volume controls, and temporary
' ducking of MusicPlayer and MusicPlayerSub. _draggedTab is set on MouseDown, used on MouseMove
' and cleared on MouseUp. Space and a left press on btnVolCut await VolumeCutDown, which lowers
' both players by the nudCut percentage; the blnTuukoku flag stops repeat calls from cutting
' again. Releasing the key or button calls VolumeCutUp. Attention fades the players down, plays a
' WAV stream through _audioEngine, waits for it to end, then ramps the players back up.
Imports NAudio.Wave
Imports NAudio.Wave.SampleProviders
Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "変数宣言"

    Public Class cList
        Public Property SName As String
        Public Property FName As String
        Public Property Vol As Integer

    End Class

    Private Class Pro
        Public Property Disp As String
        Public Property Time As Date
    End Class

#End Region

#Region "更新履歴"
    '[V4.22_0.8] 20250428 追加：「キャンセル」ボタン押下時に、filterExpr と _dispData を手動更新するようにした。
    '[V4.21_0.8] 20250426 変更：新規ページを追加した際に、タイマーが動作していない場合は「再生中」・「次の再生」の表示を消すようにした。
    '[V4.21_0.6] 20250426 変更：タイマー機能を追加したため、除去すべきプロパティを除去
    '[V4.17_0.3] 20250422 追加：[Ctrl+L],[Ctrl+→]でアクティブなプレイリストを1つ上げる
    '[V4.17_0.1] 20250422 追加：[Ctrl+L],[Ctrl+→]でアクティブなプレイリストを1つ上げる
    '[V4.15_0.1] 20250419 変更：ダブルクリックでリスト登録ウィンドウを開くようにした
    '[V4.12_0.1] 20250413 追加：[ファイル]-[検索]での検索時に権限を割り当てた
    '[V4.10_1.0] 20250410 追加：ミー送出開始時にメイン音楽の音量も下げる
    '[V4.10_0.8] 20250410 修正：上下キーの動作を設定ファイルがtrueの時のみ動くように修正。
    '[V4.9_3.3]  20250409 追加：ミー送出関連の処理を追加
    '[V4.9_2.0]  20250409 変更：音源機能とプレイリスト機能を切り離した
    '[24.9_0.1]  20240924 更新履歴を記載し始める

#End Region

#Region "PageTab タブのドラッグ移動"

    ''' <summary>
    ''' Tabs are reordered live while dragging: the dragged tab is removed and reinserted at the
    ''' hovered tab's index. With A,B,C and A dragged over C, removal gives B,C and inserting at 2
    ''' gives B,C,A. With C dragged over A, the result is C,A,B.
    ''' </summary>
    Private Sub PageTab_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PageTab.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso _draggedTab IsNot Nothing Then
            Dim hoveredTab As TabPage = GetHoveredTab(e.Location)
            ' Hovering over the dragged tab itself does nothing, so the tab is not removed and
            ' reinserted on every move.
            If hoveredTab IsNot Nothing AndAlso hoveredTab IsNot _draggedTab Then
                Dim draggedIndex As Integer = PageTab.TabPages.IndexOf(_draggedTab)
                Dim targetIndex As Integer = PageTab.TabPages.IndexOf(hoveredTab)
                PageTab.TabPages.RemoveAt(draggedIndex)
                PageTab.TabPages.Insert(targetIndex, _draggedTab)
                ' Removing the tab can change the selection, so the moved tab is selected again.
                PageTab.SelectedTab = _draggedTab
            End If
        End If
    End Sub

    Private Sub PageTab_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PageTab.MouseDown
        ' Only a left-button press on a tab header starts a drag.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A press outside every header stores Nothing, so the following MouseMove events move
            ' nothing.
            _draggedTab = GetHoveredTab(e.Location)
        End If
    End Sub

    ''' <summary>
    ''' The tab whose header contains the point, or Nothing.
    ''' </summary>
    Private Function GetHoveredTab(pt As Point) As TabPage
        ' The first header rectangle containing the point wins.
        For i As Integer = 0 To PageTab.TabPages.Count - 1
            If PageTab.GetTabRect(i).Contains(pt) Then
                Return PageTab.TabPages(i)
            End If
        Next
        Return Nothing
    End Function

    Private Sub PageTab_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PageTab.MouseUp
        _draggedTab = Nothing
    End Sub

#End Region

#Region "Main_KeyDown KeyDownイベント"

    ''' <summary>
    ''' Space acts on press. Up, Down and Shift+Enter are only marked handled here and act on KeyUp,
    ''' so each press gives one step. Auto-repeat calls VolumeCutDown again while Space is held, but
    ''' its blnTuukoku guard makes those calls do nothing.
    ''' </summary>
    Private Async Sub Main_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '←→を無効にする
        If PageTab.SelectedTab.Name = "WaterPolo" Then
            If e.KeyCode = Keys.Left Then '[⇦]キー
                e.Handled = True ' キーイベントをハンドリング済みとする
            End If
            If e.KeyCode = Keys.Right Then '[⇨]キー
                e.Handled = True ' キーイベントをハンドリング済みとする
            End If
        End If

        If e.KeyCode = Keys.Space Then  '[spaceキー]
            e.Handled = True ' キーイベントをハンドリング済みとする
            Await VolumeCutDown()
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True ' キーイベントをハンドリング済みとする
        End If
        If e.KeyCode = Keys.Down Then
            e.Handled = True ' キーイベントをハンドリング済みとする
        End If
        If e.KeyCode = Keys.Enter AndAlso e.Shift Then '[Shift + Enter] キー
            e.Handled = True ' キーイベントをハンドリング済みとする
        End If
    End Sub

#End Region

#Region "Main_KeyUp KeyUpイベント"

    Private Async Sub Main_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Space Then  '[spaceキー]
            Await VolumeCutUp()
        End If
        If e.KeyCode = Keys.Up Then
            VolumeUp()
        End If
        If e.KeyCode = Keys.Down Then
            VolumeDown()
        End If
        If e.KeyCode = Keys.Enter AndAlso e.Shift Then '[Shift + Enter] キー
            VolumeFadeOut()
        End If
    End Sub

#End Region

#Region "ミー送出 Attention"
    Private Async Function Attention(Att As System.IO.UnmanagedMemoryStream) As Task

        'フェードアウトコード
        Dim FadeM = 0
        Dim FadeS = 0
        ' The cut is a percentage turned into a fraction, so a nudCut value of 30 gives 0.3.
        Dim VolPerFade = Convert.ToDouble(nudCut.Value / 100)

        'メイン楽曲
        If MusicPlayer.IsPlaying Then
            FadeM = MusicPlayer.Volume '再生中の音量をフェードに使用
            ' Steps down one unit every 10 ms. For example, volume 80 with a 30% cut runs from 80
            ' to 56, which is 25 steps or about 250 ms.
            For Vol As Integer = FadeM To CInt(FadeM * (1 - VolPerFade)) Step -1
                MusicPlayer.Volume = Vol
                Await Task.Delay(10)
            Next
        End If

        'サブ楽曲
        If MusicPlayerSub.IsPlaying Then
            FadeS = MusicPlayerSub.Volume
            For Vol As Integer = FadeS To CInt(FadeS * (1 - VolPerFade)) Step -1
                MusicPlayerSub.Volume = Vol
                Await Task.Delay(10)
            Next
        End If

        'ミー送出（DispObj）
        If _audioEngine IsNot Nothing AndAlso _audioEngine.IsRunning Then
            ' The clip is copied into its own seekable stream for the reader. Att is rewound
            ' before and after the copy so it can be played again later.
            Dim _au As New MemoryStream
            Att.Position = 0
            Att.CopyTo(_au)
            _au.Position = 0
            Att.Position = 0
            Dim reader As New WaveFileReader(_au)
            ' Converts 16-bit PCM samples to float samples for the engine.
            Dim sampleProvider As ISampleProvider = New Pcm16BitToSampleProvider(reader)
            Dim volumeProvider As New VolumeSampleProvider(sampleProvider) With {
                .Volume = 1.0F
            }
            ' The completion source turns the InputEnded event into something that can be awaited.
            ' The handler is declared first so the lambda can unsubscribe itself, which means it
            ' runs only once.
            Dim tcs As New TaskCompletionSource(Of Boolean)()
            Dim handler As EventHandler(Of InputEndedEventArgs)
            handler = Nothing
            handler =
                Sub(s As Object, ev As InputEndedEventArgs)
                    RemoveHandler _audioEngine.InputEnded, handler
                    tcs.SetResult(True)
                End Sub
            AddHandler _audioEngine.InputEnded, handler
            _audioEngine.AddInput(volumeProvider)
            'ミー送出の再生が終わるのを待つ
            Await tcs.Task
        Else
            'NAudio再生中じゃない場合は…何もせず、かかったときのみ再生
            Await Task.Run(Sub()
                           End Sub)
        End If

        'フェードアウト後の処理
        '音量を戻す
        If MusicPlayer.IsPlaying Then
            ' The ramp back up uses 30 ms steps, three times slower than the fade, so 56 back to
            ' 80 takes about 750 ms. A player that stopped during the clip is not restored.
            For NowVol As Integer = CInt(FadeM * (1 - VolPerFade)) To FadeM
                MusicPlayer.Volume = NowVol
                Await Task.Delay(30)
            Next
        End If

        '音量を戻す
        If MusicPlayerSub.IsPlaying Then
            For NowVol As Integer = CInt(FadeS * (1 - VolPerFade)) To FadeS
                'SleepよりもTaskのほうがUI上Yield処理がされるためスムーズらしい
                MusicPlayerSub.Volume = NowVol
                Await Task.Delay(30)
            Next
        End If

    End Function
#End Region

#Region "btnVolCut_MouseDown クリックダウン"
    Private Async Sub btnVolCut_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnVolCut.MouseDown
        'ボタンホールドの場合

        '左クリックの場合のみ
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Await VolumeCutDown()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Each loop has no delay, so the drop is effectively instant. intNowVol ends at the lowered
    ''' level. For example, intPlayVol 100 with nudCut 40 ends at 60.
    ''' </summary>
    Private Async Function VolumeCutDown() As Task

        '音量を一時的に[カット値]に下げる
        If blnTuukoku = False And (MusicPlayer.IsPlaying OrElse MusicPlayerSub.IsPlaying) Then
            blnTuukoku = True
            btnVolCut.BackColor = colF
            btnVolCut.ForeColor = colB

            'Vcボタンクリックの場合
            'UIスレッドへ戻す
            Await Task.Yield()
            'UIスレッドでの処理
            If MusicPlayer.IsPlaying Then

                intVolCut = intPlayVol

                For i As Integer = intVolCut To Convert.ToInt32(intVolCut * (1 - nudCut.Value / 100)) Step -1
                    MusicPlayer.Volume = i
                    intNowVol = i
                Next
                ' When both players are playing, the sub player's value is written last, so the
                ' track bar shows that one.
                tbVolume.Value = MusicPlayer.Volume
            End If
            If MusicPlayerSub.IsPlaying Then


                ' The sub player is also cut from intPlayVol, not from its own current volume.
                intVolCut = intPlayVol
                For i As Integer = intVolCut To Convert.ToInt32(intVolCut * (1 - nudCut.Value / 100)) Step -1
                    MusicPlayerSub.Volume = i
                    intNowVol = i
                Next
                tbVolume.Value = MusicPlayerSub.Volume
            End If

        End If
    End Function

    ''' <summary>
    ''' The release handler matches MouseDown: only the left button restores the volume.
    ''' </summary>
    Private Async Sub btnVolCut_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnVolCut.MouseUp
        'ボタンホールドの場合
        '左クリックの場合のみ
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Await VolumeCutUp()
        End If
    End Sub

End Class
