Partial Class Main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Main))
        Dim MySettings As My.MySettings = My.Settings
        Label1 = New Label()
        btnVolCut = New Button()
        lblSelected = New Label()
        lblTitle = New Label()
        tbxMada = New TextBox()
        tbxFolder = New TextBox()
        tbxTouroku = New TextBox()
        tbxEnsou = New TextBox()
        btnVDown = New Button()
        btnVUp = New Button()
        Quit = New Button()
        FadeOut = New Button()
        OpenFileDialog1 = New OpenFileDialog()
        FolderBrowserDialog1 = New FolderBrowserDialog()
        FadeTimerMain = New Timer(components)
        FadeTimerSub = New Timer(components)
        lbxMList = New ListBox()
        lblKakunin = New Label()
        TimerChange = New Timer(components)
        Label2 = New Label()
        Label3 = New Label()
        LblNow = New Label()
        TmrNow = New Timer(components)
        LblT1S = New Label()
        BtnT1P = New Button()
        BtnT1M = New Button()
        BtnT1PP = New Button()
        BtnT1PPP = New Button()
        BtnT1MM = New Button()
        BtnT1MMM = New Button()
        LblDiff1 = New Label()
        LblTimer2 = New Label()
        BtnReset = New Button()
        HowToUse = New TabPage()
        Label5 = New Label()
        Label4 = New Label()
        GroupBox1 = New GroupBox()
        RdColorPaternE = New RadioButton()
        RdColorPaternD = New RadioButton()
        RdColorPaternC = New RadioButton()
        RdColorPaternB = New RadioButton()
        RdColorPaternA = New RadioButton()
        Button2 = New Button()
        PictureBox1 = New PictureBox()
        NudNumOfButton = New NumericUpDown()
        CbxTimer = New CheckBox()
        TbxColorPattern = New TextBox()
        PageE = New TabPage()
        FLPE = New FlowLayoutPanel()
        Page10 = New TabPage()
        FLP10 = New FlowLayoutPanel()
        Page9 = New TabPage()
        FLP9 = New FlowLayoutPanel()
        Page8 = New TabPage()
        FLP8 = New FlowLayoutPanel()
        Page7 = New TabPage()
        FLP7 = New FlowLayoutPanel()
        Page6 = New TabPage()
        FLP6 = New FlowLayoutPanel()
        Page5 = New TabPage()
        FLP5 = New FlowLayoutPanel()
        Page4 = New TabPage()
        FLP4 = New FlowLayoutPanel()
        Page3 = New TabPage()
        FLP3 = New FlowLayoutPanel()
        Page2 = New TabPage()
        FLP2 = New FlowLayoutPanel()
        Page1 = New TabPage()
        FLP1 = New FlowLayoutPanel()
        PageD = New TabPage()
        FLPD = New FlowLayoutPanel()
        PageC = New TabPage()
        FLPC = New FlowLayoutPanel()
        PageB = New TabPage()
        FLPB = New FlowLayoutPanel()
        PageA = New TabPage()
        FLPA = New FlowLayoutPanel()
        PageTab = New TabControl()
        Log = New TabPage()
        BtnDelete = New Button()
        BtnCSV = New Button()
        DgvLog = New DataGridView()
        DtpLog = New DateTimePicker()
        TmrRestMain = New Timer(components)
        TmrRestSub = New Timer(components)
        BtnSec = New Button()
        BtnMin = New Button()
        BtnStartTimer = New Button()
        TmrCD = New Timer(components)
        ToolTip1 = New ToolTip(components)
        BtnResult = New Button()
        BtnReLoad = New Button()
        BtnPre = New Button()
        BtnNext = New Button()
        cmbStart = New ComboBox()
        PictureBox2 = New PictureBox()
        tbFade = New TrackBar()
        tbVolume = New ReadOnlyTrackBar()
        nudCut = New NumericUpDown()
        _spectrumPanel = New SpectrumAnalyzerPanel()
        cmbAudioDevice = New ComboBox()
        HowToUse.SuspendLayout()
        GroupBox1.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(NudNumOfButton, ComponentModel.ISupportInitialize).BeginInit()
        PageE.SuspendLayout()
        Page10.SuspendLayout()
        Page9.SuspendLayout()
        Page8.SuspendLayout()
        Page7.SuspendLayout()
        Page6.SuspendLayout()
        Page5.SuspendLayout()
        Page4.SuspendLayout()
        Page3.SuspendLayout()
        Page2.SuspendLayout()
        Page1.SuspendLayout()
        PageD.SuspendLayout()
        PageC.SuspendLayout()
        PageB.SuspendLayout()
        PageA.SuspendLayout()
        PageTab.SuspendLayout()
        Log.SuspendLayout()
        CType(DgvLog, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox2, ComponentModel.ISupportInitialize).BeginInit()
        CType(tbFade, ComponentModel.ISupportInitialize).BeginInit()
        CType(tbVolume, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudCut, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.Anchor = AnchorStyles.Bottom
        Label1.AutoSize = True
        Label1.Location = New Point(915, 1107)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(64, 20)
        Label1.TabIndex = 362
        Label1.Text = "% Down"
        ' 
        ' btnVolCut
        ' 
        btnVolCut.Anchor = AnchorStyles.Bottom
        btnVolCut.BackColor = Color.Lime
        btnVolCut.Font = New Font("MS UI Gothic", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        btnVolCut.ForeColor = Color.Indigo
        btnVolCut.Location = New Point(823, 962)
        btnVolCut.Margin = New Padding(4, 5, 4, 5)
        btnVolCut.Name = "btnVolCut"
        btnVolCut.Size = New Size(163, 128)
        btnVolCut.TabIndex = 13
        btnVolCut.Text = "通告中" & vbCrLf & "(Space)"
        ToolTip1.SetToolTip(btnVolCut, "押下している間だけ音量を下げます")
        btnVolCut.UseVisualStyleBackColor = False
        ' 
        ' lblSelected
        ' 
        lblSelected.Anchor = AnchorStyles.Bottom
        lblSelected.AutoSize = True
        lblSelected.Location = New Point(1117, 1090)
        lblSelected.Margin = New Padding(4, 0, 4, 0)
        lblSelected.Name = "lblSelected"
        lblSelected.Size = New Size(83, 20)
        lblSelected.TabIndex = 358
        lblSelected.Text = "lblSelected"
        lblSelected.Visible = False
        ' 
        ' lblTitle
        ' 
        lblTitle.Anchor = AnchorStyles.Bottom
        lblTitle.AutoSize = True
        lblTitle.Location = New Point(1132, 1090)
        lblTitle.Margin = New Padding(4, 0, 4, 0)
        lblTitle.Name = "lblTitle"
        lblTitle.Size = New Size(55, 20)
        lblTitle.TabIndex = 357
        lblTitle.Text = "lblTitle"
        lblTitle.Visible = False
        ' 
        ' tbxMada
        ' 
        tbxMada.Anchor = AnchorStyles.Bottom
        tbxMada.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(128))
        tbxMada.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        tbxMada.Location = New Point(1060, 1098)
        tbxMada.Margin = New Padding(4, 5, 4, 5)
        tbxMada.Name = "tbxMada"
        tbxMada.Size = New Size(159, 21)
        tbxMada.TabIndex = 356
        tbxMada.Text = "未登録"
        tbxMada.TextAlign = HorizontalAlignment.Center
        ' 
        ' tbxFolder
        ' 
        tbxFolder.Anchor = AnchorStyles.Bottom
        tbxFolder.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(128))
        tbxFolder.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        tbxFolder.Location = New Point(1060, 1058)
        tbxFolder.Margin = New Padding(4, 5, 4, 5)
        tbxFolder.Name = "tbxFolder"
        tbxFolder.Size = New Size(159, 21)
        tbxFolder.TabIndex = 355
        tbxFolder.Text = "フォルダ登録(ランダム)"
        tbxFolder.TextAlign = HorizontalAlignment.Center
        ' 
        ' tbxTouroku
        ' 
        tbxTouroku.Anchor = AnchorStyles.Bottom
        tbxTouroku.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(128))
        tbxTouroku.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        tbxTouroku.Location = New Point(1060, 965)
        tbxTouroku.Margin = New Padding(4, 5, 4, 5)
        tbxTouroku.Name = "tbxTouroku"
        tbxTouroku.Size = New Size(159, 21)
        tbxTouroku.TabIndex = 353
        tbxTouroku.Text = "登録済み(一曲のみ)"
        tbxTouroku.TextAlign = HorizontalAlignment.Center
        ' 
        ' tbxEnsou
        ' 
        tbxEnsou.Anchor = AnchorStyles.Bottom
        tbxEnsou.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(128))
        tbxEnsou.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        tbxEnsou.Location = New Point(1060, 1018)
        tbxEnsou.Margin = New Padding(4, 5, 4, 5)
        tbxEnsou.Name = "tbxEnsou"
        tbxEnsou.Size = New Size(159, 21)
        tbxEnsou.TabIndex = 352
        tbxEnsou.Text = "演奏中"
        tbxEnsou.TextAlign = HorizontalAlignment.Center
        ' 
        ' btnVDown
        ' 
        btnVDown.Anchor = AnchorStyles.Bottom
        btnVDown.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        btnVDown.Location = New Point(652, 1054)
        btnVDown.Margin = New Padding(4, 5, 4, 5)
        btnVDown.Name = "btnVDown"
        btnVDown.Size = New Size(163, 77)
        btnVDown.TabIndex = 12
        btnVDown.Text = "∨ Down" & vbCrLf & "(↓)"
        ToolTip1.SetToolTip(btnVDown, "音量ダウン")
        btnVDown.UseVisualStyleBackColor = True
        ' 
        ' btnVUp
        ' 
        btnVUp.Anchor = AnchorStyles.Bottom
        btnVUp.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        btnVUp.Location = New Point(652, 962)
        btnVUp.Margin = New Padding(4, 5, 4, 5)
        btnVUp.Name = "btnVUp"
        btnVUp.Size = New Size(163, 77)
        btnVUp.TabIndex = 11
        btnVUp.Text = "∧ UP" & vbCrLf & "(↑)"
        ToolTip1.SetToolTip(btnVUp, "音量アップ")
        btnVUp.UseVisualStyleBackColor = True
        ' 
        ' Quit
        ' 
        Quit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Quit.BackColor = Color.DarkBlue
        Quit.Font = New Font("MS UI Gothic", 18F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Quit.ForeColor = Color.White
        Quit.Location = New Point(1352, 962)
        Quit.Margin = New Padding(4, 5, 4, 5)
        Quit.Name = "Quit"
        Quit.Size = New Size(113, 167)
        Quit.TabIndex = 15
        Quit.Text = "終了"
        ToolTip1.SetToolTip(Quit, "終了します")
        Quit.UseVisualStyleBackColor = False
        ' 
        ' FadeOut
        ' 
        FadeOut.Anchor = AnchorStyles.Bottom
        FadeOut.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        FadeOut.Location = New Point(481, 962)
        FadeOut.Margin = New Padding(4, 5, 4, 5)
        FadeOut.Name = "FadeOut"
        FadeOut.Size = New Size(163, 126)
        FadeOut.TabIndex = 10
        FadeOut.Text = "FadeOut" & vbCrLf & "<<<<<<" & vbCrLf & "(Shift+Enter)"
        ToolTip1.SetToolTip(FadeOut, "再生終了")
        FadeOut.UseVisualStyleBackColor = True
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "MusicFile"
        ' 
        ' FadeTimerMain
        ' 
        FadeTimerMain.Interval = 200
        ' 
        ' FadeTimerSub
        ' 
        FadeTimerSub.Interval = 200
        ' 
        ' lbxMList
        ' 
        lbxMList.Anchor = AnchorStyles.Bottom
        lbxMList.DisplayMember = "SName"
        lbxMList.FormattingEnabled = True
        lbxMList.Location = New Point(993, 963)
        lbxMList.Margin = New Padding(4, 5, 4, 5)
        lbxMList.Name = "lbxMList"
        lbxMList.Size = New Size(260, 164)
        lbxMList.TabIndex = 372
        lbxMList.Visible = False
        ' 
        ' lblKakunin
        ' 
        lblKakunin.Anchor = AnchorStyles.Bottom
        lblKakunin.AutoSize = True
        lblKakunin.Location = New Point(1155, 1098)
        lblKakunin.Margin = New Padding(4, 0, 4, 0)
        lblKakunin.Name = "lblKakunin"
        lblKakunin.Size = New Size(78, 20)
        lblKakunin.TabIndex = 371
        lblKakunin.Text = "lblKakunin"
        lblKakunin.Visible = False
        ' 
        ' TimerChange
        ' 
        TimerChange.Interval = 1000
        ' 
        ' Label2
        ' 
        Label2.Anchor = AnchorStyles.Bottom
        Label2.AutoSize = True
        Label2.Location = New Point(475, 1093)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(24, 20)
        Label2.TabIndex = 375
        Label2.Text = "長"
        ' 
        ' Label3
        ' 
        Label3.Anchor = AnchorStyles.Bottom
        Label3.AutoSize = True
        Label3.Location = New Point(628, 1093)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(24, 20)
        Label3.TabIndex = 376
        Label3.Text = "短"
        ' 
        ' LblNow
        ' 
        LblNow.Anchor = AnchorStyles.Top
        LblNow.AutoSize = True
        LblNow.BorderStyle = BorderStyle.Fixed3D
        LblNow.Font = New Font("Arial Black", 48F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblNow.Location = New Point(509, 15)
        LblNow.Margin = New Padding(4, 0, 4, 0)
        LblNow.Name = "LblNow"
        LblNow.Size = New Size(422, 115)
        LblNow.TabIndex = 377
        LblNow.Text = "00:00:00"
        ToolTip1.SetToolTip(LblNow, "現在時刻")
        ' 
        ' TmrNow
        ' 
        TmrNow.Enabled = True
        TmrNow.Interval = 1000
        ' 
        ' LblT1S
        ' 
        LblT1S.AutoSize = True
        LblT1S.Font = New Font("MS UI Gothic", 20F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        LblT1S.Location = New Point(184, 117)
        LblT1S.Margin = New Padding(4, 0, 4, 0)
        LblT1S.Name = "LblT1S"
        LblT1S.Size = New Size(131, 34)
        LblT1S.TabIndex = 378
        LblT1S.Text = "00:00:00"
        ToolTip1.SetToolTip(LblT1S, "アラーム時刻を設定")
        ' 
        ' BtnT1P
        ' 
        BtnT1P.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1P.Location = New Point(321, 120)
        BtnT1P.Margin = New Padding(4, 5, 4, 5)
        BtnT1P.Name = "BtnT1P"
        BtnT1P.Size = New Size(52, 42)
        BtnT1P.TabIndex = 3
        BtnT1P.Text = "+5s"
        ToolTip1.SetToolTip(BtnT1P, "5秒進めます")
        BtnT1P.UseVisualStyleBackColor = True
        ' 
        ' BtnT1M
        ' 
        BtnT1M.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1M.Location = New Point(136, 120)
        BtnT1M.Margin = New Padding(4, 5, 4, 5)
        BtnT1M.Name = "BtnT1M"
        BtnT1M.Size = New Size(52, 42)
        BtnT1M.TabIndex = 2
        BtnT1M.Text = "-5s"
        ToolTip1.SetToolTip(BtnT1M, "5秒戻します")
        BtnT1M.UseVisualStyleBackColor = True
        ' 
        ' BtnT1PP
        ' 
        BtnT1PP.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1PP.Location = New Point(381, 120)
        BtnT1PP.Margin = New Padding(4, 5, 4, 5)
        BtnT1PP.Name = "BtnT1PP"
        BtnT1PP.Size = New Size(52, 42)
        BtnT1PP.TabIndex = 4
        BtnT1PP.Text = "+1m"
        ToolTip1.SetToolTip(BtnT1PP, "1分進めます")
        BtnT1PP.UseVisualStyleBackColor = True
        ' 
        ' BtnT1PPP
        ' 
        BtnT1PPP.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1PPP.Location = New Point(441, 120)
        BtnT1PPP.Margin = New Padding(4, 5, 4, 5)
        BtnT1PPP.Name = "BtnT1PPP"
        BtnT1PPP.Size = New Size(52, 42)
        BtnT1PPP.TabIndex = 5
        BtnT1PPP.Text = "+10m"
        ToolTip1.SetToolTip(BtnT1PPP, "10分進めます")
        BtnT1PPP.UseVisualStyleBackColor = True
        ' 
        ' BtnT1MM
        ' 
        BtnT1MM.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1MM.Location = New Point(76, 120)
        BtnT1MM.Margin = New Padding(4, 5, 4, 5)
        BtnT1MM.Name = "BtnT1MM"
        BtnT1MM.Size = New Size(52, 42)
        BtnT1MM.TabIndex = 1
        BtnT1MM.Text = "-1m"
        ToolTip1.SetToolTip(BtnT1MM, "1分戻します")
        BtnT1MM.UseVisualStyleBackColor = True
        ' 
        ' BtnT1MMM
        ' 
        BtnT1MMM.Font = New Font("MS UI Gothic", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnT1MMM.Location = New Point(16, 120)
        BtnT1MMM.Margin = New Padding(4, 5, 4, 5)
        BtnT1MMM.Name = "BtnT1MMM"
        BtnT1MMM.Size = New Size(52, 42)
        BtnT1MMM.TabIndex = 0
        BtnT1MMM.Text = "-10m"
        ToolTip1.SetToolTip(BtnT1MMM, "10分戻します")
        BtnT1MMM.UseVisualStyleBackColor = True
        ' 
        ' LblDiff1
        ' 
        LblDiff1.AutoSize = True
        LblDiff1.Font = New Font("Arial Black", 32F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblDiff1.Location = New Point(103, 15)
        LblDiff1.Margin = New Padding(4, 0, 4, 0)
        LblDiff1.Name = "LblDiff1"
        LblDiff1.Size = New Size(284, 76)
        LblDiff1.TabIndex = 385
        LblDiff1.Text = "00:00:00"
        ToolTip1.SetToolTip(LblDiff1, "設定時刻までの残り時間")
        ' 
        ' LblTimer2
        ' 
        LblTimer2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LblTimer2.AutoSize = True
        LblTimer2.Font = New Font("Arial Black", 32F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LblTimer2.Location = New Point(1139, 15)
        LblTimer2.Margin = New Padding(4, 0, 4, 0)
        LblTimer2.Name = "LblTimer2"
        LblTimer2.Size = New Size(194, 76)
        LblTimer2.TabIndex = 393
        LblTimer2.Text = "00:00"
        ToolTip1.SetToolTip(LblTimer2, "カウントダウンタイマー")
        ' 
        ' BtnReset
        ' 
        BtnReset.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnReset.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnReset.Location = New Point(1356, 120)
        BtnReset.Margin = New Padding(4, 5, 4, 5)
        BtnReset.Name = "BtnReset"
        BtnReset.Size = New Size(100, 42)
        BtnReset.TabIndex = 6
        BtnReset.Text = "Reset"
        ToolTip1.SetToolTip(BtnReset, "カウントダウンタイマーをリセットします")
        BtnReset.UseVisualStyleBackColor = True
        ' 
        ' HowToUse
        ' 
        HowToUse.Controls.Add(Label5)
        HowToUse.Controls.Add(Label4)
        HowToUse.Controls.Add(GroupBox1)
        HowToUse.Controls.Add(Button2)
        HowToUse.Controls.Add(PictureBox1)
        HowToUse.Controls.Add(NudNumOfButton)
        HowToUse.Controls.Add(CbxTimer)
        HowToUse.Controls.Add(TbxColorPattern)
        HowToUse.Location = New Point(4, 37)
        HowToUse.Margin = New Padding(4, 5, 4, 5)
        HowToUse.Name = "HowToUse"
        HowToUse.Padding = New Padding(4, 5, 4, 5)
        HowToUse.Size = New Size(1437, 739)
        HowToUse.TabIndex = 11
        HowToUse.Text = "使い方・設定"
        HowToUse.UseVisualStyleBackColor = True
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.BorderStyle = BorderStyle.FixedSingle
        Label5.Font = New Font("MS UI Gothic", 10F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label5.Location = New Point(708, 58)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(176, 70)
        Label5.TabIndex = 387
        Label5.Text = "New!" & vbCrLf & "Drag & Drop することで" & vbCrLf & "タブ内での曲の位置を" & vbCrLf & "入れ換えることができます" & vbCrLf
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label4.Location = New Point(956, 530)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(254, 20)
        Label4.TabIndex = 385
        Label4.Text = "１つのタブに表示するボタンの数"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(RdColorPaternE)
        GroupBox1.Controls.Add(RdColorPaternD)
        GroupBox1.Controls.Add(RdColorPaternC)
        GroupBox1.Controls.Add(RdColorPaternB)
        GroupBox1.Controls.Add(RdColorPaternA)
        GroupBox1.Location = New Point(961, 120)
        GroupBox1.Margin = New Padding(4, 5, 4, 5)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(4, 5, 4, 5)
        GroupBox1.Size = New Size(273, 320)
        GroupBox1.TabIndex = 380
        GroupBox1.TabStop = False
        GroupBox1.Text = "カラーパターン"
        ' 
        ' RdColorPaternE
        ' 
        RdColorPaternE.AutoSize = True
        RdColorPaternE.Location = New Point(61, 260)
        RdColorPaternE.Margin = New Padding(4, 5, 4, 5)
        RdColorPaternE.Name = "RdColorPaternE"
        RdColorPaternE.Size = New Size(135, 31)
        RdColorPaternE.TabIndex = 4
        RdColorPaternE.Text = "パターンＥ"
        RdColorPaternE.UseVisualStyleBackColor = True
        ' 
        ' RdColorPaternD
        ' 
        RdColorPaternD.AutoSize = True
        RdColorPaternD.Location = New Point(61, 207)
        RdColorPaternD.Margin = New Padding(4, 5, 4, 5)
        RdColorPaternD.Name = "RdColorPaternD"
        RdColorPaternD.Size = New Size(136, 31)
        RdColorPaternD.TabIndex = 3
        RdColorPaternD.Text = "パターンＤ"
        RdColorPaternD.UseVisualStyleBackColor = True
        ' 
        ' RdColorPaternC
        ' 
        RdColorPaternC.AutoSize = True
        RdColorPaternC.Location = New Point(61, 153)
        RdColorPaternC.Margin = New Padding(4, 5, 4, 5)
        RdColorPaternC.Name = "RdColorPaternC"
        RdColorPaternC.Size = New Size(136, 31)
        RdColorPaternC.TabIndex = 2
        RdColorPaternC.Text = "パターンＣ"
        RdColorPaternC.UseVisualStyleBackColor = True
        ' 
        ' RdColorPaternB
        ' 
        RdColorPaternB.AutoSize = True
        RdColorPaternB.Location = New Point(61, 100)
        RdColorPaternB.Margin = New Padding(4, 5, 4, 5)
        RdColorPaternB.Name = "RdColorPaternB"
        RdColorPaternB.Size = New Size(137, 31)
        RdColorPaternB.TabIndex = 1
        RdColorPaternB.Text = "パターンＢ"
        RdColorPaternB.UseVisualStyleBackColor = True
        ' 
        ' RdColorPaternA
        ' 
        RdColorPaternA.AutoSize = True
        RdColorPaternA.Checked = True
        RdColorPaternA.Location = New Point(61, 47)
        RdColorPaternA.Margin = New Padding(4, 5, 4, 5)
        RdColorPaternA.Name = "RdColorPaternA"
        RdColorPaternA.Size = New Size(135, 31)
        RdColorPaternA.TabIndex = 0
        RdColorPaternA.TabStop = True
        RdColorPaternA.Text = "パターンＡ"
        RdColorPaternA.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Button2.Location = New Point(961, 25)
        Button2.Margin = New Padding(4, 5, 4, 5)
        Button2.Name = "Button2"
        Button2.Size = New Size(280, 85)
        Button2.TabIndex = 10
        Button2.Text = "お問い合わせ"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(4, 5)
        PictureBox1.Margin = New Padding(4, 5, 4, 5)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(933, 662)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' NudNumOfButton
        ' 
        NudNumOfButton.Font = New Font("MS UI Gothic", 22F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        NudNumOfButton.Location = New Point(1144, 562)
        NudNumOfButton.Margin = New Padding(4, 5, 4, 5)
        NudNumOfButton.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        NudNumOfButton.Name = "NudNumOfButton"
        NudNumOfButton.Size = New Size(91, 44)
        NudNumOfButton.TabIndex = 384
        NudNumOfButton.TextAlign = HorizontalAlignment.Right
        NudNumOfButton.Value = New Decimal(New Integer() {49, 0, 0, 0})
        ' 
        ' CbxTimer
        ' 
        CbxTimer.AutoSize = True
        CbxTimer.Checked = True
        CbxTimer.CheckState = CheckState.Checked
        CbxTimer.DataBindings.Add(New Binding("Checked", MySettings, "UseTimer", True, DataSourceUpdateMode.OnPropertyChanged))
        CbxTimer.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        CbxTimer.Location = New Point(961, 467)
        CbxTimer.Margin = New Padding(4, 5, 4, 5)
        CbxTimer.Name = "CbxTimer"
        CbxTimer.Size = New Size(230, 24)
        CbxTimer.TabIndex = 383
        CbxTimer.Text = "時計とタイマーを使用する"
        CbxTimer.UseVisualStyleBackColor = True
        ' 
        ' TbxColorPattern
        ' 
        TbxColorPattern.DataBindings.Add(New Binding("Text", MySettings, "ColorPattern", True, DataSourceUpdateMode.OnPropertyChanged))
        TbxColorPattern.Location = New Point(844, 322)
        TbxColorPattern.Margin = New Padding(4, 5, 4, 5)
        TbxColorPattern.Name = "TbxColorPattern"
        TbxColorPattern.Size = New Size(60, 34)
        TbxColorPattern.TabIndex = 381
        TbxColorPattern.Text = "C"
        ' 
        ' PageE
        ' 
        PageE.Controls.Add(FLPE)
        PageE.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageE.Location = New Point(4, 37)
        PageE.Margin = New Padding(4, 5, 4, 5)
        PageE.Name = "PageE"
        PageE.Size = New Size(1437, 739)
        PageE.TabIndex = 9
        PageE.Text = "その他"
        PageE.UseVisualStyleBackColor = True
        ' 
        ' FLPE
        ' 
        FLPE.AutoScroll = True
        FLPE.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLPE.Dock = DockStyle.Fill
        FLPE.Location = New Point(0, 0)
        FLPE.Margin = New Padding(4, 5, 4, 5)
        FLPE.Name = "FLPE"
        FLPE.Size = New Size(1437, 739)
        FLPE.TabIndex = 1
        ' 
        ' Page10
        ' 
        Page10.Controls.Add(FLP10)
        Page10.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page10.Location = New Point(4, 37)
        Page10.Margin = New Padding(4, 5, 4, 5)
        Page10.Name = "Page10"
        Page10.Size = New Size(1437, 739)
        Page10.TabIndex = 16
        Page10.Text = "Page10"
        Page10.UseVisualStyleBackColor = True
        ' 
        ' FLP10
        ' 
        FLP10.AutoScroll = True
        FLP10.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP10.Dock = DockStyle.Fill
        FLP10.Location = New Point(0, 0)
        FLP10.Margin = New Padding(4, 5, 4, 5)
        FLP10.Name = "FLP10"
        FLP10.Size = New Size(1437, 739)
        FLP10.TabIndex = 1
        ' 
        ' Page9
        ' 
        Page9.Controls.Add(FLP9)
        Page9.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page9.Location = New Point(4, 37)
        Page9.Margin = New Padding(4, 5, 4, 5)
        Page9.Name = "Page9"
        Page9.Size = New Size(1437, 739)
        Page9.TabIndex = 15
        Page9.Text = "Page9"
        Page9.UseVisualStyleBackColor = True
        ' 
        ' FLP9
        ' 
        FLP9.AutoScroll = True
        FLP9.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP9.Dock = DockStyle.Fill
        FLP9.Location = New Point(0, 0)
        FLP9.Margin = New Padding(4, 5, 4, 5)
        FLP9.Name = "FLP9"
        FLP9.Size = New Size(1437, 739)
        FLP9.TabIndex = 1
        ' 
        ' Page8
        ' 
        Page8.Controls.Add(FLP8)
        Page8.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page8.Location = New Point(4, 37)
        Page8.Margin = New Padding(4, 5, 4, 5)
        Page8.Name = "Page8"
        Page8.Size = New Size(1437, 739)
        Page8.TabIndex = 14
        Page8.Text = "Page8"
        Page8.UseVisualStyleBackColor = True
        ' 
        ' FLP8
        ' 
        FLP8.AutoScroll = True
        FLP8.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP8.Dock = DockStyle.Fill
        FLP8.Location = New Point(0, 0)
        FLP8.Margin = New Padding(4, 5, 4, 5)
        FLP8.Name = "FLP8"
        FLP8.Size = New Size(1437, 739)
        FLP8.TabIndex = 1
        ' 
        ' Page7
        ' 
        Page7.Controls.Add(FLP7)
        Page7.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page7.Location = New Point(4, 37)
        Page7.Margin = New Padding(4, 5, 4, 5)
        Page7.Name = "Page7"
        Page7.Size = New Size(1437, 739)
        Page7.TabIndex = 13
        Page7.Text = "Page7"
        Page7.UseVisualStyleBackColor = True
        ' 
        ' FLP7
        ' 
        FLP7.AutoScroll = True
        FLP7.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP7.Dock = DockStyle.Fill
        FLP7.Location = New Point(0, 0)
        FLP7.Margin = New Padding(4, 5, 4, 5)
        FLP7.Name = "FLP7"
        FLP7.Size = New Size(1437, 739)
        FLP7.TabIndex = 1
        ' 
        ' Page6
        ' 
        Page6.Controls.Add(FLP6)
        Page6.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page6.Location = New Point(4, 37)
        Page6.Margin = New Padding(4, 5, 4, 5)
        Page6.Name = "Page6"
        Page6.Size = New Size(1437, 739)
        Page6.TabIndex = 12
        Page6.Text = "Page6"
        Page6.UseVisualStyleBackColor = True
        ' 
        ' FLP6
        ' 
        FLP6.AutoScroll = True
        FLP6.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP6.Dock = DockStyle.Fill
        FLP6.Location = New Point(0, 0)
        FLP6.Margin = New Padding(4, 5, 4, 5)
        FLP6.Name = "FLP6"
        FLP6.Size = New Size(1437, 739)
        FLP6.TabIndex = 1
        ' 
        ' Page5
        ' 
        Page5.BackColor = Color.Thistle
        Page5.Controls.Add(FLP5)
        Page5.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page5.Location = New Point(4, 37)
        Page5.Margin = New Padding(4, 5, 4, 5)
        Page5.Name = "Page5"
        Page5.Size = New Size(1437, 739)
        Page5.TabIndex = 2
        Page5.Text = "Page5"
        Page5.UseVisualStyleBackColor = True
        ' 
        ' FLP5
        ' 
        FLP5.AutoScroll = True
        FLP5.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP5.Dock = DockStyle.Fill
        FLP5.Location = New Point(0, 0)
        FLP5.Margin = New Padding(4, 5, 4, 5)
        FLP5.Name = "FLP5"
        FLP5.Size = New Size(1437, 739)
        FLP5.TabIndex = 1
        ' 
        ' Page4
        ' 
        Page4.BackColor = Color.SeaShell
        Page4.Controls.Add(FLP4)
        Page4.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page4.Location = New Point(4, 37)
        Page4.Margin = New Padding(4, 5, 4, 5)
        Page4.Name = "Page4"
        Page4.Size = New Size(1437, 739)
        Page4.TabIndex = 1
        Page4.Text = "Page4"
        Page4.UseVisualStyleBackColor = True
        ' 
        ' FLP4
        ' 
        FLP4.AutoScroll = True
        FLP4.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP4.Dock = DockStyle.Fill
        FLP4.Location = New Point(0, 0)
        FLP4.Margin = New Padding(4, 5, 4, 5)
        FLP4.Name = "FLP4"
        FLP4.Size = New Size(1437, 739)
        FLP4.TabIndex = 1
        ' 
        ' Page3
        ' 
        Page3.BackColor = Color.Ivory
        Page3.Controls.Add(FLP3)
        Page3.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page3.Location = New Point(4, 37)
        Page3.Margin = New Padding(4, 5, 4, 5)
        Page3.Name = "Page3"
        Page3.Size = New Size(1437, 739)
        Page3.TabIndex = 0
        Page3.Text = "Page3"
        Page3.UseVisualStyleBackColor = True
        ' 
        ' FLP3
        ' 
        FLP3.AutoScroll = True
        FLP3.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP3.Dock = DockStyle.Fill
        FLP3.Location = New Point(0, 0)
        FLP3.Margin = New Padding(4, 5, 4, 5)
        FLP3.Name = "FLP3"
        FLP3.Size = New Size(1437, 739)
        FLP3.TabIndex = 1
        ' 
        ' Page2
        ' 
        Page2.BackColor = Color.Khaki
        Page2.Controls.Add(FLP2)
        Page2.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page2.Location = New Point(4, 37)
        Page2.Margin = New Padding(4, 5, 4, 5)
        Page2.Name = "Page2"
        Page2.Size = New Size(1437, 739)
        Page2.TabIndex = 8
        Page2.Text = "Page2"
        Page2.UseVisualStyleBackColor = True
        ' 
        ' FLP2
        ' 
        FLP2.AutoScroll = True
        FLP2.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP2.Dock = DockStyle.Fill
        FLP2.Location = New Point(0, 0)
        FLP2.Margin = New Padding(4, 5, 4, 5)
        FLP2.Name = "FLP2"
        FLP2.Size = New Size(1437, 739)
        FLP2.TabIndex = 1
        ' 
        ' Page1
        ' 
        Page1.BackColor = Color.PapayaWhip
        Page1.Controls.Add(FLP1)
        Page1.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Page1.Location = New Point(4, 37)
        Page1.Margin = New Padding(4, 5, 4, 5)
        Page1.Name = "Page1"
        Page1.Size = New Size(1437, 739)
        Page1.TabIndex = 7
        Page1.Text = "Page1"
        Page1.UseVisualStyleBackColor = True
        ' 
        ' FLP1
        ' 
        FLP1.AutoScroll = True
        FLP1.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLP1.Dock = DockStyle.Fill
        FLP1.Location = New Point(0, 0)
        FLP1.Margin = New Padding(4, 5, 4, 5)
        FLP1.Name = "FLP1"
        FLP1.Size = New Size(1437, 739)
        FLP1.TabIndex = 1
        ' 
        ' PageD
        ' 
        PageD.BackColor = Color.LightSalmon
        PageD.Controls.Add(FLPD)
        PageD.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageD.Location = New Point(4, 37)
        PageD.Margin = New Padding(4, 5, 4, 5)
        PageD.Name = "PageD"
        PageD.Size = New Size(1437, 739)
        PageD.TabIndex = 3
        PageD.Text = "休憩中"
        PageD.UseVisualStyleBackColor = True
        ' 
        ' FLPD
        ' 
        FLPD.AutoScroll = True
        FLPD.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLPD.Dock = DockStyle.Fill
        FLPD.Location = New Point(0, 0)
        FLPD.Margin = New Padding(4, 5, 4, 5)
        FLPD.Name = "FLPD"
        FLPD.Size = New Size(1437, 739)
        FLPD.TabIndex = 1
        ' 
        ' PageC
        ' 
        PageC.BackColor = Color.NavajoWhite
        PageC.Controls.Add(FLPC)
        PageC.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageC.Location = New Point(4, 37)
        PageC.Margin = New Padding(4, 5, 4, 5)
        PageC.Name = "PageC"
        PageC.Size = New Size(1437, 739)
        PageC.TabIndex = 4
        PageC.Text = "開閉会式"
        PageC.UseVisualStyleBackColor = True
        ' 
        ' FLPC
        ' 
        FLPC.AutoScroll = True
        FLPC.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLPC.Dock = DockStyle.Fill
        FLPC.Location = New Point(0, 0)
        FLPC.Margin = New Padding(4, 5, 4, 5)
        FLPC.Name = "FLPC"
        FLPC.Size = New Size(1437, 739)
        FLPC.TabIndex = 1
        ' 
        ' PageB
        ' 
        PageB.BackColor = Color.LightGray
        PageB.Controls.Add(FLPB)
        PageB.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageB.Location = New Point(4, 37)
        PageB.Margin = New Padding(4, 5, 4, 5)
        PageB.Name = "PageB"
        PageB.Size = New Size(1437, 739)
        PageB.TabIndex = 10
        PageB.Text = "レース中"
        ToolTip1.SetToolTip(PageB, "ダブルクリックで変更できます")
        PageB.UseVisualStyleBackColor = True
        ' 
        ' FLPB
        ' 
        FLPB.AutoScroll = True
        FLPB.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLPB.Dock = DockStyle.Fill
        FLPB.Location = New Point(0, 0)
        FLPB.Margin = New Padding(4, 5, 4, 5)
        FLPB.Name = "FLPB"
        FLPB.Size = New Size(1437, 739)
        FLPB.TabIndex = 1
        ' 
        ' PageA
        ' 
        PageA.BackColor = Color.PaleGreen
        PageA.Controls.Add(FLPA)
        PageA.Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageA.Location = New Point(4, 37)
        PageA.Margin = New Padding(4, 5, 4, 5)
        PageA.Name = "PageA"
        PageA.Size = New Size(1437, 739)
        PageA.TabIndex = 6
        PageA.Text = "競技中"
        ToolTip1.SetToolTip(PageA, "ダブルクリックで変更できます")
        PageA.UseVisualStyleBackColor = True
        ' 
        ' FLPA
        ' 
        FLPA.AutoScroll = True
        FLPA.AutoSizeMode = AutoSizeMode.GrowAndShrink
        FLPA.Dock = DockStyle.Fill
        FLPA.Location = New Point(0, 0)
        FLPA.Margin = New Padding(4, 5, 4, 5)
        FLPA.Name = "FLPA"
        FLPA.Size = New Size(1437, 739)
        FLPA.TabIndex = 0
        ' 
        ' PageTab
        ' 
        PageTab.AllowDrop = True
        PageTab.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PageTab.Controls.Add(PageA)
        PageTab.Controls.Add(PageB)
        PageTab.Controls.Add(PageC)
        PageTab.Controls.Add(PageD)
        PageTab.Controls.Add(Page1)
        PageTab.Controls.Add(Page2)
        PageTab.Controls.Add(Page3)
        PageTab.Controls.Add(Page4)
        PageTab.Controls.Add(Page5)
        PageTab.Controls.Add(Page6)
        PageTab.Controls.Add(Page7)
        PageTab.Controls.Add(Page8)
        PageTab.Controls.Add(Page9)
        PageTab.Controls.Add(Page10)
        PageTab.Controls.Add(PageE)
        PageTab.Controls.Add(HowToUse)
        PageTab.Controls.Add(Log)
        PageTab.DrawMode = TabDrawMode.OwnerDrawFixed
        PageTab.Font = New Font("MS UI Gothic", 16F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PageTab.Location = New Point(16, 172)
        PageTab.Margin = New Padding(4, 5, 4, 5)
        PageTab.Name = "PageTab"
        PageTab.SelectedIndex = 0
        PageTab.Size = New Size(1445, 780)
        PageTab.TabIndex = 0
        ' 
        ' Log
        ' 
        Log.Controls.Add(BtnDelete)
        Log.Controls.Add(BtnCSV)
        Log.Controls.Add(DgvLog)
        Log.Controls.Add(DtpLog)
        Log.Location = New Point(4, 37)
        Log.Margin = New Padding(4, 5, 4, 5)
        Log.Name = "Log"
        Log.Size = New Size(1437, 739)
        Log.TabIndex = 17
        Log.Text = "再生履歴"
        Log.UseVisualStyleBackColor = True
        ' 
        ' BtnDelete
        ' 
        BtnDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnDelete.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnDelete.Location = New Point(1273, 5)
        BtnDelete.Margin = New Padding(4, 5, 4, 5)
        BtnDelete.Name = "BtnDelete"
        BtnDelete.Size = New Size(173, 48)
        BtnDelete.TabIndex = 3
        BtnDelete.Text = "全消去"
        ToolTip1.SetToolTip(BtnDelete, "過去は振り返らないあなたへ")
        BtnDelete.UseVisualStyleBackColor = True
        ' 
        ' BtnCSV
        ' 
        BtnCSV.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnCSV.Location = New Point(355, 5)
        BtnCSV.Margin = New Padding(4, 5, 4, 5)
        BtnCSV.Name = "BtnCSV"
        BtnCSV.Size = New Size(173, 48)
        BtnCSV.TabIndex = 2
        BtnCSV.Text = "CSV出力"
        BtnCSV.UseVisualStyleBackColor = True
        ' 
        ' DgvLog
        ' 
        DgvLog.AllowUserToAddRows = False
        DgvLog.AllowUserToDeleteRows = False
        DgvLog.AllowUserToResizeColumns = False
        DgvLog.AllowUserToResizeRows = False
        DgvLog.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        DgvLog.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DgvLog.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DgvLog.Location = New Point(4, 63)
        DgvLog.Margin = New Padding(4, 5, 4, 5)
        DgvLog.Name = "DgvLog"
        DgvLog.RowHeadersVisible = False
        DgvLog.RowHeadersWidth = 51
        DgvLog.RowTemplate.Height = 21
        DgvLog.Size = New Size(1443, 653)
        DgvLog.TabIndex = 1
        ' 
        ' DtpLog
        ' 
        DtpLog.Location = New Point(55, 5)
        DtpLog.Margin = New Padding(4, 5, 4, 5)
        DtpLog.Name = "DtpLog"
        DtpLog.Size = New Size(265, 34)
        DtpLog.TabIndex = 0
        ' 
        ' TmrRestMain
        ' 
        TmrRestMain.Interval = 1000
        ' 
        ' TmrRestSub
        ' 
        TmrRestSub.Interval = 1000
        ' 
        ' BtnSec
        ' 
        BtnSec.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnSec.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnSec.Location = New Point(1248, 120)
        BtnSec.Margin = New Padding(4, 5, 4, 5)
        BtnSec.Name = "BtnSec"
        BtnSec.Size = New Size(100, 42)
        BtnSec.TabIndex = 8
        BtnSec.Text = "5秒"
        ToolTip1.SetToolTip(BtnSec, "Shiftキーを押しながらだと5秒減らします")
        BtnSec.UseVisualStyleBackColor = True
        ' 
        ' BtnMin
        ' 
        BtnMin.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnMin.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnMin.Location = New Point(1139, 120)
        BtnMin.Margin = New Padding(4, 5, 4, 5)
        BtnMin.Name = "BtnMin"
        BtnMin.Size = New Size(100, 42)
        BtnMin.TabIndex = 7
        BtnMin.Text = "1分"
        ToolTip1.SetToolTip(BtnMin, "Shiftキーを押しながらだと1分減らします")
        BtnMin.UseVisualStyleBackColor = True
        ' 
        ' BtnStartTimer
        ' 
        BtnStartTimer.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtnStartTimer.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        BtnStartTimer.Location = New Point(1356, 20)
        BtnStartTimer.Margin = New Padding(4, 5, 4, 5)
        BtnStartTimer.Name = "BtnStartTimer"
        BtnStartTimer.Size = New Size(100, 90)
        BtnStartTimer.TabIndex = 9
        BtnStartTimer.Text = "Start"
        ToolTip1.SetToolTip(BtnStartTimer, "カウントダウンタイマーを開始します")
        BtnStartTimer.UseVisualStyleBackColor = True
        ' 
        ' TmrCD
        ' 
        TmrCD.Interval = 1000
        ' 
        ' BtnResult
        ' 
        BtnResult.Location = New Point(16, 20)
        BtnResult.Margin = New Padding(4, 5, 4, 5)
        BtnResult.Name = "BtnResult"
        BtnResult.Size = New Size(72, 47)
        BtnResult.TabIndex = 394
        BtnResult.Text = "リザルト" & vbCrLf
        ToolTip1.SetToolTip(BtnResult, "リザルトのデータにある競技開始時刻を読込みます")
        BtnResult.UseVisualStyleBackColor = True
        ' 
        ' BtnReLoad
        ' 
        BtnReLoad.Location = New Point(421, 20)
        BtnReLoad.Margin = New Padding(4, 5, 4, 5)
        BtnReLoad.Name = "BtnReLoad"
        BtnReLoad.Size = New Size(72, 47)
        BtnReLoad.TabIndex = 395
        BtnReLoad.Text = "再読込"
        ToolTip1.SetToolTip(BtnReLoad, "リザルトのデータを再読込します")
        BtnReLoad.UseVisualStyleBackColor = True
        BtnReLoad.Visible = False
        ' 
        ' BtnPre
        ' 
        BtnPre.Location = New Point(16, 77)
        BtnPre.Margin = New Padding(4, 5, 4, 5)
        BtnPre.Name = "BtnPre"
        BtnPre.Size = New Size(72, 47)
        BtnPre.TabIndex = 397
        BtnPre.Text = "< －"
        ToolTip1.SetToolTip(BtnPre, "前のプログラム")
        BtnPre.UseVisualStyleBackColor = True
        BtnPre.Visible = False
        ' 
        ' BtnNext
        ' 
        BtnNext.Location = New Point(421, 77)
        BtnNext.Margin = New Padding(4, 5, 4, 5)
        BtnNext.Name = "BtnNext"
        BtnNext.Size = New Size(72, 47)
        BtnNext.TabIndex = 398
        BtnNext.Text = "＋ >"
        ToolTip1.SetToolTip(BtnNext, "次のプログラム")
        BtnNext.UseVisualStyleBackColor = True
        BtnNext.Visible = False
        ' 
        ' cmbStart
        ' 
        cmbStart.BackColor = Color.FromArgb(CByte(220), CByte(255), CByte(255))
        cmbStart.Font = New Font("MS UI Gothic", 11F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmbStart.FormattingEnabled = True
        cmbStart.Location = New Point(16, 130)
        cmbStart.Margin = New Padding(5, 7, 5, 7)
        cmbStart.Name = "cmbStart"
        cmbStart.Size = New Size(476, 26)
        cmbStart.TabIndex = 396
        cmbStart.Visible = False
        ' 
        ' PictureBox2
        ' 
        PictureBox2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), Image)
        PictureBox2.Location = New Point(971, 15)
        PictureBox2.Margin = New Padding(4, 5, 4, 5)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New Size(160, 155)
        PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox2.TabIndex = 399
        PictureBox2.TabStop = False
        ' 
        ' tbFade
        ' 
        tbFade.Anchor = AnchorStyles.Bottom
        tbFade.DataBindings.Add(New Binding("Value", MySettings, "FadeTime", True, DataSourceUpdateMode.OnPropertyChanged))
        tbFade.Location = New Point(481, 1092)
        tbFade.Margin = New Padding(4, 5, 4, 5)
        tbFade.Minimum = 1
        tbFade.Name = "tbFade"
        tbFade.Size = New Size(160, 56)
        tbFade.TabIndex = 374
        tbFade.TickStyle = TickStyle.TopLeft
        tbFade.Value = 5
        ' 
        ' tbVolume
        ' 
        tbVolume.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        tbVolume.BackColor = SystemColors.Control
        tbVolume.Location = New Point(13, 963)
        tbVolume.Margin = New Padding(4, 5, 4, 5)
        tbVolume.Maximum = 100
        tbVolume.Name = "tbVolume"
        tbVolume.Orientation = Orientation.Vertical
        tbVolume.Size = New Size(56, 164)
        tbVolume.TabIndex = 403
        ' 
        ' nudCut
        ' 
        nudCut.Anchor = AnchorStyles.Bottom
        nudCut.DataBindings.Add(New Binding("Value", MySettings, "DownVolume", True, DataSourceUpdateMode.OnPropertyChanged))
        nudCut.Location = New Point(840, 1102)
        nudCut.Margin = New Padding(4, 5, 4, 5)
        nudCut.Name = "nudCut"
        nudCut.Size = New Size(67, 27)
        nudCut.TabIndex = 14
        nudCut.TextAlign = HorizontalAlignment.Right
        nudCut.Value = New Decimal(New Integer() {50, 0, 0, 0})
        ' 
        ' _spectrumPanel
        ' 
        _spectrumPanel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        _spectrumPanel.BackColor = Color.Black
        _spectrumPanel.BorderStyle = BorderStyle.FixedSingle
        _spectrumPanel.Location = New Point(76, 965)
        _spectrumPanel.Margin = New Padding(4, 5, 4, 5)
        _spectrumPanel.Name = "_spectrumPanel"
        _spectrumPanel.Size = New Size(380, 126)
        _spectrumPanel.TabIndex = 400
        ' 
        ' cmbAudioDevice
        ' 
        cmbAudioDevice.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cmbAudioDevice.DropDownStyle = ComboBoxStyle.DropDownList
        cmbAudioDevice.Location = New Point(76, 1103)
        cmbAudioDevice.Margin = New Padding(4, 5, 4, 5)
        cmbAudioDevice.Name = "cmbAudioDevice"
        cmbAudioDevice.Size = New Size(379, 28)
        cmbAudioDevice.TabIndex = 401
        ' 
        ' Main
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1472, 1142)
        Controls.Add(tbVolume)
        Controls.Add(BtnNext)
        Controls.Add(BtnPre)
        Controls.Add(cmbStart)
        Controls.Add(BtnReLoad)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(tbFade)
        Controls.Add(lbxMList)
        Controls.Add(lblKakunin)
        Controls.Add(PageTab)
        Controls.Add(nudCut)
        Controls.Add(btnVolCut)
        Controls.Add(lblSelected)
        Controls.Add(lblTitle)
        Controls.Add(tbxMada)
        Controls.Add(tbxFolder)
        Controls.Add(tbxTouroku)
        Controls.Add(tbxEnsou)
        Controls.Add(btnVDown)
        Controls.Add(btnVUp)
        Controls.Add(Quit)
        Controls.Add(FadeOut)
        Controls.Add(Label1)
        Controls.Add(LblNow)
        Controls.Add(LblDiff1)
        Controls.Add(BtnT1MMM)
        Controls.Add(BtnT1MM)
        Controls.Add(BtnT1PPP)
        Controls.Add(BtnT1PP)
        Controls.Add(BtnT1M)
        Controls.Add(BtnT1P)
        Controls.Add(LblT1S)
        Controls.Add(BtnStartTimer)
        Controls.Add(BtnMin)
        Controls.Add(BtnSec)
        Controls.Add(LblTimer2)
        Controls.Add(BtnReset)
        Controls.Add(PictureBox2)
        Controls.Add(_spectrumPanel)
        Controls.Add(cmbAudioDevice)
        Controls.Add(BtnResult)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(4, 5, 4, 5)
        MinimumSize = New Size(1487, 619)
        Name = "Main"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Music Selector by 架空スポーツ協会"
        HowToUse.ResumeLayout(False)
        HowToUse.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(NudNumOfButton, ComponentModel.ISupportInitialize).EndInit()
        PageE.ResumeLayout(False)
        Page10.ResumeLayout(False)
        Page9.ResumeLayout(False)
        Page8.ResumeLayout(False)
        Page7.ResumeLayout(False)
        Page6.ResumeLayout(False)
        Page5.ResumeLayout(False)
        Page4.ResumeLayout(False)
        Page3.ResumeLayout(False)
        Page2.ResumeLayout(False)
        Page1.ResumeLayout(False)
        PageD.ResumeLayout(False)
        PageC.ResumeLayout(False)
        PageB.ResumeLayout(False)
        PageA.ResumeLayout(False)
        PageTab.ResumeLayout(False)
        Log.ResumeLayout(False)
        CType(DgvLog, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox2, ComponentModel.ISupportInitialize).EndInit()
        CType(tbFade, ComponentModel.ISupportInitialize).EndInit()
        CType(tbVolume, ComponentModel.ISupportInitialize).EndInit()
        CType(nudCut, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
