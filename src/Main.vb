' Declares the main window's controls and state for a two-channel audio player. It holds a main
' and a sub AudioPlayer, numbered and lettered tab pages that each hold a FlowLayoutPanel,
' countdown and rest timers, a log tab with a grid and date picker, and arrays that turn numeric
' codes into Japanese swim-meet labels. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form cleans
' up.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As IContainer

    ''' <summary>
    ''' The main and sub channels are kept apart throughout: each has its own player, its own
    ''' MusicButton, its own Tmr timer and its own fade target.
    ''' </summary>
    Friend MusicPlayerSub As AudioPlayer
    Friend MusicPlayer As AudioPlayer
    Friend WithEvents Page5 As TabPage
    Friend WithEvents Page4 As TabPage
    Friend WithEvents Page3 As TabPage
    Friend WithEvents Page2 As TabPage
    Friend WithEvents Page1 As TabPage
    Friend WithEvents PageD As TabPage
    Friend WithEvents PageC As TabPage
    Friend WithEvents PageB As TabPage
    Friend WithEvents PageA As TabPage
    Friend WithEvents FLPA As FlowLayoutPanel
    Friend WithEvents PageTab As TabControl
    Friend WithEvents FLPB As FlowLayoutPanel
    Friend WithEvents FLP6 As FlowLayoutPanel
    Friend WithEvents FLPE As FlowLayoutPanel
    Friend WithEvents FLP10 As FlowLayoutPanel
    Friend WithEvents FLP9 As FlowLayoutPanel
    Friend WithEvents FLP8 As FlowLayoutPanel
    Friend WithEvents FLP7 As FlowLayoutPanel
    Friend WithEvents FLP5 As FlowLayoutPanel
    Friend WithEvents FLP4 As FlowLayoutPanel
    Friend WithEvents FLP3 As FlowLayoutPanel
    Friend WithEvents FLP2 As FlowLayoutPanel
    Friend WithEvents FLP1 As FlowLayoutPanel
    Friend WithEvents FLPD As FlowLayoutPanel
    Friend WithEvents FLPC As FlowLayoutPanel
    Friend WithEvents TmrRestMain As Timer
    Friend WithEvents TmrRestSub As Timer

    Friend WithEvents Label5 As Label
    Friend WithEvents BtnSec As Button
    Friend WithEvents BtnMin As Button
    Friend WithEvents BtnStartTimer As Button
    Friend WithEvents TmrCD As Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Log As TabPage
    Friend WithEvents DgvLog As DataGridView
    Friend WithEvents DtpLog As DateTimePicker
    Friend WithEvents BtnDelete As Button
    Friend WithEvents BtnCSV As Button
    Friend WithEvents BtnResult As Button
    Friend WithEvents BtnReLoad As Button
    Friend WithEvents cmbStart As ComboBox
    Friend WithEvents BtnPre As Button
    Friend WithEvents BtnNext As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents _spectrumPanel As SpectrumAnalyzerPanel
    Friend WithEvents cmbAudioDevice As ComboBox
    Friend WithEvents tbVolume As ReadOnlyTrackBar

    Dim intVolCut As Integer
    Dim intPlayVol As Integer
    Dim intNowVol As Integer

    Dim colB As Color
    Dim colF As Color
    Dim blnTuukoku As Boolean = False
    Dim colNowPlaying As Color = Color.GreenYellow
    Dim colFolder As Color = Color.SkyBlue
    Dim colNoFile As Color = Color.Red
    Dim colFile As Color = Color.AliceBlue
    Dim PlayMbMain As MusicButton
    Dim PlayMbSub As MusicButton
    Dim playMbFol As MusicButton
    Dim MediaP As AudioPlayer

    Dim LastMusic As String

    ' オーディオエンジン（ミキサー＋メーター＋ISampleProvider）
    Private _audioEngine As WasapiExclusiveEngine

    ''' <summary>
    ''' DicMB maps a string key to a MusicButton, so a duplicate key passed to Add throws, while
    ''' assigning through the indexer replaces the entry.
    ''' </summary>
    Dim DicMB As New Dictionary(Of String, MusicButton)
    ''' <summary>
    ''' The countdown starts at zero ticks.
    ''' </summary>
    Dim TimerCountDown As New TimeSpan(0)
    Dim intMediaPVolume As Integer = 0
    Private _isLoading As Boolean = True

    Dim MainFadeTarget As cList
    Dim SubFadeTarget As cList

    '--------------------------------------------------
    '大会明細書

    Private ReadOnly toStrSyumoku As String() = {"", "自由形", "背泳ぎ", "平泳ぎ", "バタフライ", "個人メドレー", "リレー", "メドレーリレー"}
    ''' <summary>
    ''' The labels are looked up by code, and index 0 holds an empty string, so code 0 prints blank.
    ''' Each distance is padded to five characters so they line up, for example toStrKyori(3) gives
    ''' " 100m".
    ''' </summary>
    Private ReadOnly toStrKyori As String() = {"", "  25m", "  50m", " 100m", " 200m", " 400m", " 800m", "1500m"}
    Private ReadOnly toStrSex5 As String() = {"", "男子", "女子", "混合"}
    ''' <summary>
    ''' This array has an extra entry at index 3, which moves the last label to index 4, so the same
    ''' code can read differently here than in toStrSex5.
    ''' </summary>
    Private ReadOnly toStrSex6 As String() = {"", "男子", "女子", "混成", "混合"}
    Private ReadOnly toStrYoketu As String() = {"", "予選", "準決勝", "タイム決勝", "Ｂ決勝", "Ａ決勝", "決勝", "スイムオフ"}

    ''' <summary>
    ''' This starts as Nothing.
    ''' </summary>
    Private _draggedTab As TabPage = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Checking disposing means components are only released on an explicit Dispose call,
            ' not during finalization, and components is Nothing when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this is in Finally, the base form is disposed even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
