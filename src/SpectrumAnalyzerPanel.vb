' A panel that draws 32 log-spaced bars with peak markers above a baseline and a faded reflection
' below it. Callers hand over the latest magnitude array through UpdateSpectrum under a lock; a 33
' ms timer, run by StartAnimation and StopAnimation, takes the newest array, smooths bar and peak
' values and calls Invalidate, and OnPaint then draws from those values. Only the newest array is
' kept, so arrays arriving between ticks are dropped, and the same array is reused on later ticks
' until replaced. Bar and peak values stay within 0 to 1 and are scaled to the height above the
' baseline.
Imports System.Drawing.Drawing2D

''' <summary>
''' 音楽プレイヤー風の高機能スペクトラムアナライザーパネル
''' </summary>
Public Class SpectrumAnalyzerPanel
    Inherits Panel

    ' 定数定義
    Private Const BarCount As Integer = 32              ' バーの数
    Private Const BarGap As Integer = 2                  ' バー間のギャップ（ピクセル）
    Private Const PeakHoldFrames As Integer = 20         ' ピークホールド保持フレーム数（30FPS想定で約0.67秒）
    ''' <summary>
    ''' These must match the data supplied: bin width is 44100 / 1024 ≈ 43.07 Hz, and the arrays
    ''' must hold at least 512 entries for the bin clamp to stay in range.
    ''' </summary>
    Private Const FftHalfLength As Integer = 512         ' FFTビン数（サンプリング周波数の半分まで）
    Private Const FreqMin As Double = 40.0               ' 最小周波数
    Private Const FreqMax As Double = 16000.0            ' 最大周波数
    Private Const SampleRate As Double = 44100.0         ' サンプリング周波数
    ''' <summary>
    ''' Any magnitude of 0.125 or more drives a bar to full height, since 0.125 × 8 = 1.
    ''' </summary>
    Private Const ScaleFactor As Single = 8.0F           ' スケール倍率
    ''' <summary>
    ''' The baseline sits at 68% of the height; a 200 px panel puts it at y = 136, leaving 64 px for
    ''' the reflection.
    ''' </summary>
    Private Const MirrorRatio As Single = 0.68F          ' 上側占有率（68%）
    Private Const ReflectionRatio As Single = 0.45F      ' 反射領域の高さ比率

    ' ヒューポイントカラー定義（彩度・明度を高く設定）
    Private Shared ReadOnly HueStops As Color() = {
        Color.FromArgb(0, 230, 255),    ' シアン
        Color.FromArgb(0, 100, 255),    ' 青
        Color.FromArgb(130, 0, 255),    ' 紫
        Color.FromArgb(255, 0, 255),    ' マゼンタ
        Color.FromArgb(255, 0, 100),    ' ローズ
        Color.FromArgb(255, 80, 0)      ' オレンジ
    }

    ' 状態変数
    Private _barValues() As Single = New Single(BarCount - 1) {}
    ''' <summary>
    ''' These arrays run in step with _barValues, one slot per bar; only the timer tick writes them
    ''' and OnPaint only reads them, both on the UI thread.
    ''' </summary>
    Private _peakValues() As Single = New Single(BarCount - 1) {}
    Private _peakHoldCounters() As Integer = New Integer(BarCount - 1) {}
    Private _pendingData() As Single
    ''' <summary>
    ''' The lock guards only the swap of the _pendingData reference, not the array's contents.
    ''' </summary>
    Private ReadOnly _dataLock As New Object()

    ' 描画タイマー（33ms間隔 = 約30FPS）
    Private ReadOnly _renderTimer As New Timer() With {.Interval = 33}

    ' コンストラクタ
    Public Sub New()
        MyBase.New()
        DoubleBuffered = True
        BackColor = Color.Black
        BorderStyle = BorderStyle.FixedSingle
        ' The timer is only wired up here; nothing animates until StartAnimation is called.
        AddHandler _renderTimer.Tick, AddressOf OnRenderTick
    End Sub

    ''' <summary>
    ''' UIスレッドからFFTデータを受け取り（スレッドセーフ）
    ''' </summary>
    ''' <param name="data">FFT出力（振幅値の配列）</param>
    Public Sub UpdateSpectrum(data() As Single)
        SyncLock _dataLock
            ' Only the reference is stored and read later on the UI thread, so callers should pass
            ' an array they no longer write to, as SampleCaptureFftProvider does by allocating one
            ' per block.
            _pendingData = data
        End SyncLock
    End Sub

    ''' <summary>
    ''' アニメーション開始
    ''' </summary>
    Public Sub StartAnimation()
        _renderTimer.Start()
    End Sub

    ''' <summary>
    '''アニメーション停止
    ''' </summary>
    Public Sub StopAnimation()
        _renderTimer.Stop()
    End Sub

    ''' <summary>
    ''' タイマーイベント：値を更新して再描画
    ''' </summary>
    Private Sub OnRenderTick(sender As Object, e As EventArgs)
        ' 最新データを取得（スレッドセーフ）
        Dim data() As Single
        SyncLock _dataLock
            ' The reference is taken under the lock and all processing happens outside it, keeping
            ' the producer's wait short.
            data = _pendingData
        End SyncLock

        If data IsNot Nothing Then
            ' 周波数範囲を計算（対数スケール）
            Dim logMin As Double = Math.Log(FreqMin)
            Dim logMax As Double = Math.Log(FreqMax)
            ' 44100 / (512 × 2) ≈ 43.07 Hz per bin.
            Dim binHz As Double = SampleRate / (FftHalfLength * 2)

            For i As Integer = 0 To BarCount - 1
                ' 対数スケールで周波数を割り当て
                Dim freqStartLog As Double = logMin + (CDbl(i) / BarCount) * (logMax - logMin)
                Dim freqEndLog As Double = logMin + (CDbl(i + 1) / BarCount) * (logMax - logMin)

                Dim freqStart As Double = Math.Exp(freqStartLog)
                Dim freqEnd As Double = Math.Exp(freqEndLog)

                ' 対応するFFTビン範囲を計算
                Dim binStart As Integer = Math.Floor(freqStart / binHz)
                Dim binEnd As Integer = Math.Ceiling(freqEnd / binHz)

                ' 範囲チェック（0〜511）
                binStart = Math.Max(0, Math.Min(FftHalfLength - 1, binStart))
                ' binEnd is kept at or above binStart, so the loop below reads at least one bin.
                binEnd = Math.Max(binStart, Math.Min(FftHalfLength - 1, binEnd))

                ' バー対応帯域の最大振幅を取得
                Dim maxVal As Single = 0.0F
                For j As Integer = binStart To binEnd
                    If data(j) > maxVal Then
                        maxVal = data(j)
                    End If
                Next

                ' 最大値に比例してバーの値を更新（感度強化）
                Dim targetVal As Single = Math.Min(1.0F, maxVal * ScaleFactor)

                ' ダイナミック補間
                If targetVal > _barValues(i) Then
                    ' 上昇時：素早く追従
                    _barValues(i) = _barValues(i) * 0.15F + targetVal * 0.85F
                Else
                    ' 下降時：滑らかに減衰
                    _barValues(i) *= 0.72F
                End If

                ' ピークホールド更新
                If _barValues(i) >= _peakValues(i) Then
                    _peakValues(i) = _barValues(i)
                    _peakHoldCounters(i) = PeakHoldFrames
                ElseIf _peakHoldCounters(i) > 0 Then
                    _peakHoldCounters(i) -= 1
                Else
                    _peakValues(i) *= 0.88F
                End If
            Next
        Else
            ' データがない場合も減衰処理を継続
            For i As Integer = 0 To BarCount - 1
                ' This branch runs only while no array has ever been supplied, since _pendingData
                ' is never cleared.
                _barValues(i) *= 0.85F
                If _peakHoldCounters(i) > 0 Then
                    _peakHoldCounters(i) -= 1
                Else
                    _peakValues(i) *= 0.88F
                End If
            Next
        End If

        ' Invalidate only schedules a repaint; OnPaint draws from the values updated above.
        Invalidate()
    End Sub

    ''' <summary>
    ''' バーインデックス（0〜31）からヒューポイント色を取得（線形補間）
    ''' </summary>
    Private Function GetBarHueColor(barIndex As Integer, alpha As Integer) As Color
        ' Bars map onto the five intervals between the six stops; bar 16 gives 16 / 31 × 5 ≈ 2.58,
        ' so 58% of the way from purple to magenta.
        Dim position As Single = CSng(barIndex) / (BarCount - 1)
        Dim numStops As Integer = HueStops.Length - 1
        Dim scaledPosition As Single = position * numStops
        ' The last bar scales to 5.0, so the index is capped at 4 and fraction becomes 1, landing
        ' exactly on the final stop.
        Dim index As Integer = Math.Min(Math.Floor(scaledPosition), numStops - 1)
        Dim fraction As Single = scaledPosition - index

        Dim color1 As Color = HueStops(index)
        Dim color2 As Color = HueStops(index + 1)

        Dim r As Integer = CInt(color1.R + (CInt(color2.R) - color1.R) * fraction)
        Dim g As Integer = CInt(color1.G + (CInt(color2.G) - color1.G) * fraction)
        Dim b As Integer = CInt(color1.B + (CInt(color2.B) - color1.B) * fraction)

        Return Color.FromArgb(alpha,
                             Math.Min(255, Math.Max(0, r)),
                             Math.Min(255, Math.Max(0, g)),
                             Math.Min(255, Math.Max(0, b)))
    End Function

    ''' <summary>
    ''' パネル描画処理（OnPaint）
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics

        ' 描画領域の取得
        Dim panelWidth As Integer = ClientSize.Width
        Dim panelHeight As Integer = ClientSize.Height

        ' ========== 1. 背景の描画 ==========
        Using bgBrush As New LinearGradientBrush(
            New Point(0, 0),
            New Point(0, panelHeight),
            Color.FromArgb(8, 4, 28),    ' ← 上は深い紺色
            Color.Black                 ' ← 下は黒
        )
            g.FillRectangle(bgBrush, 0, 0, panelWidth, panelHeight)
        End Using

        ' ========== 2. グリッド線の描画 ==========
        Dim baselineY As Integer = CInt(panelHeight * MirrorRatio)
        ' One pixel is kept at each side, matching posX starting at 1; leftover pixels from the
        ' integer division stay empty on the right.
        Dim totalWidth As Integer = panelWidth - 2
        ' The gaps between the bars are taken off first. A 400 px panel leaves 398 px, so each bar
        ' is (398 − 62) \ 32 = 10 px wide.
        Dim barWidth As Integer = Math.Max(1, (totalWidth - (BarCount - 1) * BarGap) \ BarCount)

        ' 水平グリッド線（4本）
        Using gridPen As New Pen(Color.FromArgb(20, 0, 200, 255), 1)
            For i As Integer = 1 To 3
                ' Lines fall at 3/4, 1/2 and 1/4 of the baseline height; a baseline of 136 gives y
                ' = 102, 68 and 34.
                Dim y As Integer = CInt(baselineY - (baselineY * i / 4))
                g.DrawLine(gridPen, 0, y, panelWidth, y)
            Next
        End Using

        '  演出ライン: グリッド強調 : 水平線１段目 : baselineY の位置に横線
        Using pen As New Pen(Color.FromArgb(45, 0, 200, 255), 1)
            g.DrawLine(pen, 0, baselineY, panelWidth, baselineY)
        End Using

        ' ========== 3. バーの描画 ==========
        For i As Integer = 0 To BarCount - 1
            Dim posX As Integer = 1 + i * (barWidth + BarGap)
            Dim barHeight As Integer = CInt(_barValues(i) * baselineY)
            ' A one-pixel minimum keeps silent bars visible and the gradient's two points apart.
            If barHeight < 1 Then barHeight = 1
            Dim barTop As Integer = baselineY - barHeight

            ' 色の計算
            Dim barColor As Color = GetBarHueColor(i, 255)
            ' The base colour at the baseline is the hue at 20% brightness.
            Dim tipColor As Color = Color.FromArgb(
                255,
                CInt(barColor.R * 0.2),
                CInt(barColor.G * 0.2),
                CInt(barColor.B * 0.2)
            )
            ' Bars below 0.6 keep the pure hue at the top; above that, the top lightens up to 70%
            ' toward white at full height, e.g. 0.8 gives factor 0.5 and 35%.
            Dim blendFactor As Single = Math.Max(0, (_barValues(i) - 0.6F) / 0.4F)
            Dim highColor As Color = Color.FromArgb(
                255,
                Math.Min(255, barColor.R + CInt((255 - barColor.R) * blendFactor * 0.7F)),
                Math.Min(255, barColor.G + CInt((255 - barColor.G) * blendFactor * 0.7F)),
                Math.Min(255, barColor.B + CInt((255 - barColor.B) * blendFactor * 0.7F))
            )

            ' Glow opacity runs from 45 for a silent bar to 100 at full height.
            Dim glowAlpha As Integer = CInt(45 + _barValues(i) * 55)

            ' a) グロー（発光）効果
            Dim glowX As Integer = Math.Max(0, posX - 2)
            Dim glowWidth As Integer = Math.Min(panelWidth - glowX, barWidth + 4)
            Using glowBrush As New SolidBrush(Color.FromArgb(glowAlpha, barColor.R, barColor.G, barColor.B))
                g.FillRectangle(glowBrush, glowX, barTop, glowWidth, barHeight)
            End Using

            ' b) 上側基本グラデーションバーの描画
            Dim upperRect As New Rectangle(posX, barTop, barWidth, barHeight)
            Using upperBrush As New LinearGradientBrush(
                New Point(posX, barTop),
                New Point(posX, baselineY),
                highColor,
                tipColor
            )
                g.FillRectangle(upperBrush, upperRect)
            End Using

            ' c) 下側反射部分の描画
            Dim mirrorHeight As Integer = CInt(barHeight * ReflectionRatio)
            mirrorHeight = Math.Min(mirrorHeight, panelHeight - baselineY - 1)

            ' Reflections of one pixel or less are not drawn.
            If mirrorHeight > 1 Then
                Dim mirrorRect As New Rectangle(posX, baselineY + 1, barWidth, mirrorHeight)

                Using reflectBrush As New LinearGradientBrush(
                    New Point(posX, baselineY + 1),
                    New Point(posX, baselineY + 1 + mirrorHeight),
                    Color.FromArgb(60, tipColor.R, tipColor.G, tipColor.B),
                    Color.FromArgb(0, tipColor.R, tipColor.G, tipColor.B)
                )
                    g.FillRectangle(reflectBrush, mirrorRect)
                End Using
            End If

            ' d) ピークホールド線の描画
            Dim peakBarHeight As Integer = CInt(_peakValues(i) * baselineY)
            Dim peakTop As Integer = baselineY - peakBarHeight

            ' A peak rounding to zero height lands on the baseline and is hidden; peaks never
            ' exceed 1, so the line never goes above the panel.
            If peakTop >= 0 AndAlso peakTop < baselineY Then
                Using peakPen As New Pen(Color.FromArgb(200, barColor.R, barColor.G, barColor.B), 1)
                    g.DrawLine(peakPen, posX, peakTop, posX + barWidth - 1, peakTop)
                End Using
            End If
        Next
    End Sub

    ''' <summary>
    ''' リソースの破棄
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The timer is disposed only on an explicit Dispose, not from a finalizer.
        If disposing Then
            _renderTimer.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
