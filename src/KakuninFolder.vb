''' <summary>
''' Confirmation dialog that lists the songs in MusicFiles and, on OK, reports the choice through
''' SelectedMusicIndex: -1 for random play, or the position picked from the list. The caller sets
''' MusicFiles before showing the dialog. Load copies the title and selection labels from Main and
''' fills the list with Main.cList entries.
''' </summary>
Public Class KakuninFolder
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加してください。
    End Sub
    ''' <summary>
    ''' Hidden keeps the designer from writing this runtime value into the form's generated code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedMusicIndex As Integer = -1
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property MusicFiles As List(Of String)

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' ランダム再生
        SelectedMusicIndex = -1 ' ランダム
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub KakuninFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTitle.Text = Main.lblTitle.Text & "を演奏します"
        lblSelected.Text = Main.lblSelected.Text

        ' ListBoxに全楽曲をセット（表示用）
        lbxMList.Items.Clear()
        lbxMList.Visible = True
        If MusicFiles IsNot Nothing Then
            For Each f In MusicFiles
                Dim item As New Main.cList

                Dim SName As String
                Dim L As Integer
                'ファイル名を取り出す
                L = f.LastIndexOfAny({"\"c, "/"c}) + 1 '最後の"\"（Monoでは"/"）の位置を取得
                SName = f.Substring(L) '最後の\から始まる文字列を取り出す
                '最後の.mp3（4文字）を削除する
                SName = SName.Substring(0, SName.Length - 4)

                item.FName = f '拡張子を含めた曲ファイル名
                item.SName = SName '拡張子を除外した曲名
                item.Vol = 0  '0は0%しか設定されない
                lbxMList.Items.Add(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' This also handles the PlaySelected button. SelectedIndex is -1 when nothing is selected.
    ''' </summary>
    Private Sub LbxMList_MouseDoubleClick(sender As Object, e As EventArgs) Handles lbxMList.MouseDoubleClick, PlaySelected.Click
        ' ダブルクリックで指定曲から再生
        If lbxMList.SelectedIndex >= 0 Then
            ' This index matches the position in MusicFiles because the list was filled in that
            ' same order.
            SelectedMusicIndex = lbxMList.SelectedIndex
            DialogResult = DialogResult.OK
            Close()
        Else
            ' The dialog stays open with no result, so the user can still select a song or press
            ' OK or Cancel.
            MessageBox.Show("曲を選択してください。")
        End If
    End Sub
End Class
