' Fades playback volume back up after a cut. It also loads the competition programs from the
' results data so that a program's start time can be picked as the alarm time. BtnResult_Click
' asks which results version to read, and a dialog then picks the source. LoadPrograms fills
' cmbStart from an Access mdb (Ver.5) or from the SwimResult SQL Server database (Ver.6).
' ResultVer and ResultTaikaiNo remember the last source that loaded, so BtnReLoad can read it
' again, and each selection change in cmbStart writes that program's time into LblT1S.
Imports System.Data.OleDb
Imports Microsoft.Data.SqlClient

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' 音量を滑らかに変化
    Private Async Function VolumeCutUp() As Task
        ' The colours are reset before the blnTuukoku check, so a cancelled cut gets its button
        ' look back even when no fade runs.
        Me.btnVolCut.BackColor = Me.colB      'キャンセル時に背景色を戻す
        Me.btnVolCut.ForeColor = Me.colF      'キャンセル時に文字色を戻す

        If blnTuukoku = False Then Exit Function

        Await Task.Yield()   '描画を反映

        If Me.MusicPlayer.IsPlaying = True Then
            If Me.intVolCut > Me.MusicPlayer.Volume Then

                ' Steps one unit every 30 ms up to intVolCut inclusive, with the track bar and
                ' intNowVol following each step. From volume 20 to a cut level of 50 that is 31
                ' steps, about 0.9 s.
                For i As Integer = Me.MusicPlayer.Volume To Me.intVolCut
                    Me.MusicPlayer.Volume = i
                    Me.intNowVol = i
                    Me.tbVolume.Value = i
                    Await Task.Delay(30)
                Next

                Me.blnTuukoku = False
            End If

        End If

        ' The sub player is only checked after the main fade has finished, so with both players
        ' playing the two fades run one after the other.
        If Me.MusicPlayerSub.IsPlaying = True Then
            If Me.intVolCut > Me.MusicPlayerSub.Volume Then

                For i As Integer = Me.MusicPlayerSub.Volume To Me.intVolCut
                    Me.MusicPlayerSub.Volume = i
                    Me.intNowVol = i
                    Me.tbVolume.Value = i
                    Await Task.Delay(30)
                Next

                Me.blnTuukoku = False
            End If

        End If

        ' Released with nothing left to restore (playback stopped, or a cut of 0), the next cut
        ' may start again.
        Me.blnTuukoku = False

    End Function


    ''' <summary>
    ''' 競技結果システム（SQL Server）の SwimResult データベースへの接続文字列
    ''' </summary>
    Public Function SQL_ConnectionString(serverName As String) As String
        ' Connect Timeout=3 keeps an unreachable server from blocking the caller for more than
        ' about three seconds, and Integrated Security signs in with the Windows account.
        Return "Data Source=" & serverName & ";Initial Catalog=SwimResult;Integrated Security=True;TrustServerCertificate=True;Connect Timeout=3"
    End Function

    ''' <summary>
    ''' サーバーに接続できるか確認する
    ''' </summary>
    Public Function CheckServerConnection(serverName As String) As Boolean
        If String.IsNullOrEmpty(serverName) Then Return False
        Try
            Using con As New SqlConnection(SQL_ConnectionString(serverName))
                con.Open()
                con.Close()
            End Using
            Return True
        Catch ex As Exception
            ' Every exception from opening, such as an unknown server or a timeout, ends up as
            ' False instead of propagating.
            Return False
        End Try
    End Function

    ' 競技開始時刻の読込元（5 = Ver.5 の mdb、6 = Ver.6 のサーバー）と Ver.6 の大会番号
    Dim ResultVer As Integer = 0
    Dim ResultTaikaiNo As Integer = 0

    ''' <summary>
    ''' リザルトのデータから競技開始時刻を読み込む
    ''' </summary>
    Private Sub BtnResult_Click(sender As Object, e As EventArgs) Handles BtnResult.Click
        ' Only Yes and No lead to a load; any other result, or cancelling the second dialog,
        ' leaves the list and the source unchanged.
        Dim ver As DialogResult
        Using frm As New SelectVer
            ver = frm.ShowDialog()
        End Using

        ' SelectVer: Yes = Ver.5, No = Ver.6
        If ver = DialogResult.Yes Then
            Using frm As New frmSelectMDB
                frm.ShowDialog(5)
                If frm.DialogResult = DialogResult.OK Then LoadPrograms(5, 0)
            End Using
        ElseIf ver = DialogResult.No Then
            Using frm As New Main_SelectTaikai
                If frm.ShowDialog() = DialogResult.OK Then LoadPrograms(6, frm.TaikaiNo)
            End Using
        End If
    End Sub

    Private Sub BtnReLoad_Click(sender As Object, e As EventArgs) Handles BtnReLoad.Click
        ' Rereads the same version and meet number as the last successful load, and keeps the
        ' selection where it was as long as the new list is long enough.
        LoadPrograms(ResultVer, ResultTaikaiNo, True)
    End Sub

    ''' <summary>
    ''' プログラムを競技番号順に cmbStart へ読み込む。読めないときはメッセージを出し、一覧はそのまま。
    ''' The first program is selected, or with keepPlace the selected place while it is still in
    ''' range.
    ''' </summary>
    Private Sub LoadPrograms(ver As Integer, taikaiNo As Integer, Optional keepPlace As Boolean = False)
        Dim dt As New DataTable
        Try
            If ver = 5 Then
                Using conn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;" &
                       "Data Source=" & My.Settings.ResultDataFileName &
                       ";Persist Security Info=False")
                    Using cmd As New OleDbCommand("SELECT 競技番号, 性別, 距離, 種目, 予決, 開始時刻 FROM プログラム ORDER BY 競技番号", conn)
                        Call New OleDbDataAdapter(cmd).Fill(dt)
                    End Using
                End Using
            Else
                Using conn As New SqlConnection(SQL_ConnectionString(My.Settings.V6Servername))
                    Using cmd As New SqlCommand("SELECT 競技番号, 性別, 距離, 種目, 予決, 開始時刻 FROM プログラム WHERE 大会番号 = @TaikaiNo ORDER BY 競技番号", conn)
                        cmd.Parameters.AddWithValue("@TaikaiNo", taikaiNo)
                        Call New SqlDataAdapter(cmd).Fill(dt)
                    End Using
                End Using
            End If

            ' The sex code table differs between Ver.5 and Ver.6, while the other code columns
            ' share one table.
            Dim toStrSex As String() = If(ver = 5, toStrSex5, toStrSex6)
            Dim programs As New List(Of Pro)
            For Each row As DataRow In dt.Rows
                ' A time column comes back as a TimeSpan from SQL Server.
                Dim t As Object = row("開始時刻")
                ' Adding the TimeSpan to Date.MinValue turns it into a Date so HH:mm formatting
                ' works; for example, 09:30:00 becomes 09:30.
                Dim p As New Pro With {.Time = If(TypeOf t Is TimeSpan, Date.MinValue.Add(CType(t, TimeSpan)), CDate(t))}
                p.Disp = p.Time.ToString("HH:mm") & " No." & row("競技番号").ToString() & " " &
                    toStrSex(CInt(row("性別"))) & " " & toStrKyori(CInt(row("距離"))) & " " &
                    toStrSyumoku(CInt(row("種目"))) & " " & toStrYoketu(CInt(row("予決")))
                programs.Add(p)
            Next

            ' The place is read before Items.Clear, which resets SelectedIndex to -1. For example,
            ' index 7 survives a reload of 10 programs but falls back to 0 when only 5 remain.
            Dim place As Integer = If(keepPlace AndAlso cmbStart.SelectedIndex >= 0 AndAlso cmbStart.SelectedIndex < programs.Count, cmbStart.SelectedIndex, 0)
            cmbStart.DisplayMember = "Disp"
            cmbStart.Items.Clear()
            cmbStart.Items.AddRange(programs.ToArray())
            ' The index is -1 after clearing, so this assignment always raises
            ' SelectedIndexChanged, which sets the alarm time.
            If programs.Count > 0 Then cmbStart.SelectedIndex = place
        Catch ex As Exception
            MessageBox.Show("リザルトのデータを読み込めません。" & vbCrLf & ex.Message, "リザルト")
            ' Leaving here keeps ResultVer and ResultTaikaiNo at the last source that loaded.
            ' Errors while building the rows happen before the list is cleared, so the list stays
            ' as it was.
            Exit Sub
        End Try

        ResultVer = ver
        ResultTaikaiNo = taikaiNo
        cmbStart.Visible = True
        BtnPre.Visible = True
        BtnNext.Visible = True
        BtnReLoad.Visible = True
    End Sub

    ''' <summary>
    ''' 選んだプログラムの開始時刻をアラーム時刻にする
    ''' </summary>
    Private Sub cmbStart_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStart.SelectedIndexChanged
        ' Clearing the list raises this handler with -1, and that value is ignored.
        If cmbStart.SelectedIndex < 0 Then Exit Sub
        LblT1S.Text = CType(cmbStart.SelectedItem, Pro).Time.ToString("HH:mm:ss")
        TmrNow_Tick()
    End Sub

    Private Sub BtnPre_Click(sender As Object, e As EventArgs) Handles BtnPre.Click
        If cmbStart.SelectedIndex > 0 Then cmbStart.SelectedIndex -= 1
    End Sub

    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        ' At either end the index does not move. With an empty list, Count - 1 is -1, so neither
        ' button does anything.
        If cmbStart.SelectedIndex < cmbStart.Items.Count - 1 Then cmbStart.SelectedIndex += 1
    End Sub

End Class
