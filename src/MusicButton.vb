''' <summary>
''' A tile that ties one music file, playlist or folder to its own working folder,
''' AppDir\MusicData\&lt;control Name&gt;, and shows its title, kind, duration and volume. A source
''' picked in the settings dialog, or dropped from Explorer, is copied in through
''' Main.CopyToProgramDir. The returned name is then assigned to FileNameFull, whose setter sorts it
''' into file, folder or missing and fills the button and labels, while ResetColor recolors later
''' from disk state alone. Clicking hands the tile to Main.StartMusic, and edits are stored through
''' Main.MBDataUpdate. Dragging one tile onto another swaps their titles, volumes and working
''' folders, and dragging is refused while either player is playing.
''' </summary>
Public Class MusicButton


    Dim _FileName As String
    ''' <summary>
    ''' "(未設定)" is the unset marker: the Title setter turns empty input into it, and FileNameFull
    ''' only replaces a title still equal to it, so a title the user typed survives a change of
    ''' source.
    ''' </summary>
    Dim _Title As String = "(未設定)"

    Dim _Vol As Integer

    Dim _NameShort As String

    Dim _ButtonColor As Color

    ''' <summary>
    ''' Button back colors: sky blue for folders, red for an unset or missing source, snow for .wpl
    ''' playlists (only in ResetColor) and alice blue for audio files.
    ''' </summary>
    Private colFolder As Color = Color.SkyBlue
    Private colNoFile As Color = Color.Red
    Private colList As Color = Color.Snow
    Private colFile As Color = Color.AliceBlue

    ''' <summary>
    ''' Only the back color is recomputed for a set tile; the button text is left as it is.
    ''' </summary>
    Public Sub ResetColor()
        ' The stored leaf name is tested, as FileNameFull is the tile's own folder when it is empty.
        If String.IsNullOrEmpty(_FileName) Then
            Me.StartButton.Text = "(未設定)"
            Me.StartButton.BackColor = Me.colNoFile
        Else
            Dim s As String = Me.FileNameFull
            ' The extension test is case-insensitive, and any name without one of these four
            ' extensions is checked as a directory instead.
            If s.ToLower.EndsWith(".mp3") _
            OrElse s.ToLower.EndsWith(".wma") _
            OrElse s.ToLower.EndsWith(".wpl") _
            OrElse s.ToLower.EndsWith(".wav") Then
                If My.Computer.FileSystem.FileExists(s) Then
                    ' For example "mix.WPL" that exists gets colList, while an existing "song.mp3"
                    ' gets colFile.
                    If s.ToLower.EndsWith(".wpl") Then
                        Me.StartButton.BackColor = Me.colList
                    Else
                        Me.StartButton.BackColor = Me.colFile
                    End If
                Else
                    Me.StartButton.BackColor = Me.colNoFile
                End If
            Else
                ' For example "Album" is colored as a folder only if AppDir\MusicData\<Name>\Album
                ' exists.
                If My.Computer.FileSystem.DirectoryExists(s) Then
                    Me.StartButton.BackColor = Me.colFolder
                Else
                    Me.StartButton.BackColor = Me.colNoFile
                End If
            End If
        End If
        Me.LblRest.Visible = False

    End Sub

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property FileNameFull() As String
        Get
            ' For example Name "MusicButton3" with _FileName "song.mp3" gives
            ' AppDir\MusicData\MusicButton3\song.mp3, and an empty _FileName gives the tile folder
            ' with a trailing backslash.
            Return AppHelper.AppDir + "\MusicData\" & MyBase.Name & "\" & _FileName
        End Get
        Set(value As String)
            ' Stored first because the getter, read below to take the leaf name, is built from
            ' _FileName.
            _FileName = value
            '[Kind][時間][list]を非表示
            Me.lblTime.Visible = False
            Me.lblKind.Visible = False
            Me.btnList.Visible = False

            ' Same path the getter builds, from the new value.
            Dim s As String = AppHelper.AppDir + "\MusicData"
            s = s & "\" & MyBase.Name
            s = s & "\" & value
            If My.Computer.FileSystem.FileExists(s) Then
                '****ファイルタイプのデータである場合
                Dim ExCut As String


                ' Leaf name after the last backslash, which is the value itself when it has no
                ' subfolders.
                Dim spos As Integer = Me.FileNameFull.LastIndexOf("\") + 1
                ExCut = Me.FileNameFull.Substring(spos)

                If ExCut.ToLower.EndsWith(".wma") _
                    OrElse ExCut.ToLower.EndsWith(".mp3") _
                    OrElse ExCut.ToLower.EndsWith(".wpl") _
                    OrElse ExCut.ToLower.EndsWith(".wav") Then
                    ' Every accepted extension is four characters with its dot, so "song.mp3"
                    ' becomes "song". Other existing files keep their full name and get no
                    ' duration or kind labels.
                    ExCut = ExCut.Substring(0, ExCut.Length - 4)
                    Me.SetInfo(s)
                End If

                ' The file branch uses colFile even for .wpl, unlike ResetColor.
                Me.StartButton.BackColor = Me.colFile
                Me.NameShort = ExCut
                If Me.Title = "(未設定)" Then
                    Me.Title = ExCut
                End If
            ElseIf My.Computer.FileSystem.DirectoryExists(s) Then
                ' An empty value points at the tile folder itself, which may exist, so it is not
                ' treated as a folder source, and text and color are left unchanged.
                If Not String.IsNullOrEmpty(value) Then
                    Dim ExCut As String
                    Dim spos As Integer = Me.FileNameFull.LastIndexOf("\") + 1
                    ExCut = Me.FileNameFull.Substring(spos)
                    ' The list button is offered only for folder sources.
                    Me.btnList.Visible = True
                    Me.StartButton.BackColor = Me.colFolder
                    Me.NameShort = ExCut
                    If Me.Title = "(未設定)" Then
                        Me.Title = ExCut
                    End If
                End If
            Else
                ' Only the button text is reset here, and _NameShort keeps its old value.
                Me.StartButton.Text = "(未設定)"
                Me.StartButton.BackColor = Me.colNoFile
            End If
        End Set
    End Property

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Main.StartMusic(Me)
    End Sub

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property NameShort() As String
        Get
            Return _NameShort
        End Get
        Set(value As String)
            _NameShort = value
            ' The short name is also the visible button caption.
            Me.StartButton.Text = value
        End Set
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public Property Vol() As Integer
        Get
            Return _Vol
        End Get
        Set(value As Integer)
            ' Clamped to 0..100, so 150 becomes 100 and -5 becomes 0, before it reaches the SetVol
            ' control.
            If value > 100 Then
                value = 100
            End If
            If value < 0 Then
                value = 0
            End If

            _Vol = value
            Me.SetVol.Value = value
        End Set
    End Property


    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(value As String)
            ' Empty input becomes the unset marker, so the FileNameFull setter may later fill it
            ' from the source name.
            If String.IsNullOrEmpty(value) Then
                value = "(未設定)"
            End If
            _Title = value
            Me.lblTitle.Text = _Title

        End Set
    End Property


    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ButtonColor() As Color
        Get
            Return _ButtonColor
        End Get
        Set(value As Color)
            _ButtonColor = value
        End Set
    End Property

    Private Sub Settei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Settei.Click

        ' The Erabu dialog result chooses the action: OK picks a file, Yes picks a folder, Cancel
        ' clears the tile. MBDataUpdate below runs whatever the result.
        Select Case Erabu.ShowDialog(Me)
            Case Windows.Forms.DialogResult.OK
                If Main.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim syori As String = Main.OpenFileDialog1.FileName
                    ' Only names Main.IsMusic accepts are copied. The False flag marks a file
                    ' copy, and the literal "Error" return means the copy failed.
                    If Main.IsMusic(syori) Then
                        '一度作業用フォルダにコピーする
                        syori = Main.CopyToProgramDir(syori, Me.Name, False)
                        If syori = "Error" Then
                            MessageBox.Show("音楽ファイルのコピーに失敗しました。" + vbNewLine _
                                            + "ディスクの容量などを確認して下さい。")
                        Else
                            Me.FileNameFull = syori
                        End If
                    Else
                        MessageBox.Show("演奏できるのは拡張子が【.mp3】または【.wma】または【.wav】となっているファイルのみです。")
                    End If
                End If
            Case Windows.Forms.DialogResult.Yes
                If Main.FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim syori As String = Main.FolderBrowserDialog1.SelectedPath
                    '一度作業用フォルダにコピーする
                    syori = Main.CopyToProgramDir(syori, Me.Name, True)
                    If syori = "Error" Then
                        MessageBox.Show("音楽ファイルのコピーに失敗しました。" + vbNewLine _
                                        + "ディスクの容量などを確認して下さい。")
                    Else
                        Me.FileNameFull = syori
                    End If
                End If
            ' Cleared in this order so ResetColor, run last, sees an empty _FileName and shows the
            ' unset color after the working folder is deleted.
            Case Windows.Forms.DialogResult.Cancel
                Me.FileNameFull = ""
                ' The title is reset only if it matches the short name, which is the case when
                ' FileNameFull filled it automatically.
                If Me.NameShort = Me.Title Then
                    Me.Title = "(未設定)"
                End If
                Me.NameShort = "(未設定)"

                Main.Delete_ProgramDir(Me.Name)
                Me.ResetColor()
        End Select

        Main.MBDataUpdate(Me)
    End Sub

    Private Sub SetVol_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetVol.ValueChanged
        ' Keeps _Vol in step with the control, but it is stored only on Leave or another
        ' MBDataUpdate.
        Vol = Me.SetVol.Value
    End Sub

    Private Sub lblTitle_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.DoubleClick

        Dim InputName As String
        ' InputBox returns an empty string on Cancel, so cancelling or clearing the text keeps the
        ' current title.
        InputName = InputBox("この曲を使用する場面の説明を入力してください。", "New Music Title", Title)
        If Not String.IsNullOrEmpty(InputName) Then
            Title = InputName
        End If

        Main.MBDataUpdate(Me)
    End Sub

    Private Sub SetInfo(FilePath As String)

        Dim InfoStr As String = AudioPlayer.GetDurationString(FilePath)
        ' The duration label stays hidden when GetDurationString gives an empty string.
        If InfoStr.Length > 0 Then
            Me.lblTime.Text = InfoStr
            Me.lblTime.Visible = True
        End If

        ' Select Case True takes the first matching case, and .wpl matches none, so playlists get
        ' no kind label.
        Select Case True
            Case FilePath.ToLower.EndsWith(".wma")
                Me.lblKind.Text = "WMA"
                Me.lblKind.Visible = True
            Case FilePath.ToLower.EndsWith(".mp3")
                Me.lblKind.Text = "MP3"
                Me.lblKind.Visible = True
            Case FilePath.ToLower.EndsWith(".wav")
                Me.lblKind.Text = "WAV"
                Me.lblKind.Visible = True
        End Select
    End Sub

    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click


        ' The folder path is shown on Main and saved to settings before MusicList opens modally.
        Main.lblKakunin.Text = Me.FileNameFull
        My.Settings.MusicFolder = Me.FileNameFull
        My.Settings.Save()
        MusicList.ShowDialog(Me)


    End Sub

    Private Sub Settei_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Settei.MouseHover

        ' Hovering the settings button shows the full working path of the source.
        Me.ToolTip1.SetToolTip(Me.Settei, Me.FileNameFull)
        Me.ToolTip1.Active = True

    End Sub

    Private Sub Settei_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Settei.MouseLeave
        Me.ToolTip1.Active = False
    End Sub

    Private Sub SetVol_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetVol.Leave
        Main.MBDataUpdate(Me)
    End Sub

    Private Sub MusicButton_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Accepts only another tile or a file or folder dropped from the shell, and refuses every
        ' other drag.
        If e.Data.GetDataPresent(GetType(MusicButton)) Then
            e.Effect = DragDropEffects.Copy   '自身からのドロップ
            Return
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy 'ファイル・フォルダのドロップ
            Return
        End If

        e.Effect = DragDropEffects.None

    End Sub

    Private Sub MusicButton_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        Dim MusicDataFolder As String = AppHelper.AppDir + "\MusicData\"

        ' Cleared so a following MouseMove does not start a new drag.
        mouseDownPoint = Point.Empty
        If e.Data.GetDataPresent(GetType(MusicButton)) Then

            Dim spos As Integer

            ' Swap of tiles A (source) and B (this): A's folder moves to Tmp, B's folder is
            ' renamed to A's name, and Tmp is then renamed to B's name. Titles, volumes and leaf
            ' names swap alongside.
            Dim DragSrc As MusicButton = DirectCast(e.Data.GetData(GetType(MusicButton)), MusicButton)

            Dim sTitle As String = DragSrc.Title
            Dim sVol As Integer = DragSrc.Vol
            spos = DragSrc.FileNameFull.LastIndexOf("\") + 1
            Dim sFile As String = DragSrc.FileNameFull.Substring(spos)
            If My.Computer.FileSystem.DirectoryExists(MusicDataFolder & DragSrc.Name) Then
                If My.Computer.FileSystem.DirectoryExists(MusicDataFolder & "Tmp") = False Then
                    My.Computer.FileSystem.CreateDirectory(MusicDataFolder & "Tmp")
                End If
                ' Moving A's folder away first frees its name for B's folder below.
                My.Computer.FileSystem.MoveDirectory(MusicDataFolder & DragSrc.Name, MusicDataFolder & "Tmp")
            End If
            DragSrc.Title = Me.Title
            DragSrc.Vol = Me.Vol

            spos = Me.FileNameFull.LastIndexOf("\") + 1
            If My.Computer.FileSystem.DirectoryExists(MusicDataFolder & Me.Name) Then
                My.Computer.FileSystem.MoveDirectory(MusicDataFolder & Me.Name, MusicDataFolder & DragSrc.Name)
            End If
            ' The leaf name does not depend on which folder holds the files, so it can be taken
            ' before or after the moves.
            DragSrc.FileNameFull = Me.FileNameFull.Substring(spos)

            ' A is stored now, because its state is complete before B is updated.
            Main.MBDataUpdate(DragSrc)
            Me.Title = sTitle
            Me.Vol = sVol
            If My.Computer.FileSystem.DirectoryExists(MusicDataFolder & "Tmp") Then
                My.Computer.FileSystem.MoveDirectory(MusicDataFolder & "Tmp", MusicDataFolder & Me.Name)
                ' Any Tmp that is left after the move is deleted with its contents.
                If My.Computer.FileSystem.DirectoryExists(MusicDataFolder & "Tmp") Then
                    My.Computer.FileSystem.DeleteDirectory(MusicDataFolder & "Tmp", FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If
            ' Assigned after the folders are moved, so classification sees A's former files under
            ' B's name.
            Me.FileNameFull = sFile

        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim syori As String
            ' Only the first dropped path is used.
            syori = CType(e.Data.GetData(DataFormats.FileDrop, False), String())(0)

            If My.Computer.FileSystem.FileExists(syori) Then
                If Main.IsMusic(syori) Then
                    '一度作業用フォルダにコピーする
                    syori = Main.CopyToProgramDir(syori, Me.Name, False)
                    If syori = "Error" Then
                        MessageBox.Show("音楽ファイルのコピーに失敗しました。" + vbNewLine _
                                        + "ディスクの容量などを確認して下さい。")
                    Else
                        Me.FileNameFull = syori
                    End If
                Else
                    MessageBox.Show("演奏できるのは拡張子が【.mp3】または【.wma】または【.wav】となっているファイルのみです。")
                End If
            ElseIf My.Computer.FileSystem.DirectoryExists(syori) Then
                '一度作業用フォルダにコピーする
                syori = Main.CopyToProgramDir(syori, Me.Name, True)
                If syori = "Error" Then
                    MessageBox.Show("音楽ファイルのコピーに失敗しました。" + vbNewLine _
                                    + "ディスクの容量などを確認して下さい。")
                Else
                    Me.FileNameFull = syori
                End If
            End If
        End If

        ' B is stored after either kind of drop.
        Main.MBDataUpdate(Me)

    End Sub

    Private Sub MusicButton_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = MouseButtons.Left Then

            ' Pressing on the tile background starts a drag at once, but only while neither
            ' MusicPlayer nor MusicPlayerSub is playing.
            If Main.MusicPlayer.IsPlaying = False And Main.MusicPlayerSub.IsPlaying = False Then
                DoDragDrop(Me, DragDropEffects.Copy)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Point.Empty means no armed drag. A left press on the title or start button arms it, and
    ''' mouse-up or a drop disarms it.
    ''' </summary>
    Private mouseDownPoint As Point = Point.Empty

    ''' <summary>
    ''' One handler serves both the title label and the start button, so either one can begin a
    ''' drag.
    ''' </summary>
    Private Sub lblTitle_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, StartButton.MouseDown
        If e.Button = MouseButtons.Left Then
            ' マウスボタンが押されたときの位置を記憶する
            mouseDownPoint = New Point(e.X, e.Y)
        Else
            mouseDownPoint = Point.Empty
        End If

    End Sub

    Private Sub lblTitle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp, StartButton.MouseUp
        mouseDownPoint = Point.Empty
    End Sub

    Private Sub lblTitle_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove, StartButton.MouseMove
        If Not mouseDownPoint.IsEmpty Then

            ' ドラッグを開始するかどうか決定する距離を設定する
            Dim dragSize As Integer = 40

            ' マウスが移動してからドラッグが開始されるまでの領域を作成する
            Dim dragBoxRect As New Rectangle(CInt(mouseDownPoint.X - (dragSize / 2)), CInt(mouseDownPoint.Y - (dragSize / 2)), dragSize, dragSize)

            ' マウスのドラッグを開始するかどうか調べる
            If Not dragBoxRect.Contains(e.X, e.Y) Then
                ' マウスが移動したので、ドラッグを開始する
                'ドラッグドロップ操作を開始

                If Main.MusicPlayer.IsPlaying = False And Main.MusicPlayerSub.IsPlaying = False Then
                    ' The drag begins once the pointer leaves a 40-pixel square centered on the
                    ' press. For example, a press at (50,30) gives a square spanning x 30..70 and
                    ' y 10..50, so moving to x 71 starts the drag. A plain click never leaves the
                    ' square and still reaches StartButton.Click.
                    DoDragDrop(Me, DragDropEffects.Copy)
                End If
            End If
        End If
    End Sub


End Class
