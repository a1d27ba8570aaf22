Imports System.Data.OleDb
Imports Microsoft.Data.SqlClient
Imports NAudio.Wave
Imports NAudio.CoreAudioApi
Imports System

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' 音量を滑らかに変化
    Private Async Function VolumeCutUp() As Task
        ' Colours are restored before the flag check, so the button resets even when no fade runs.
        Me.btnVolCut.BackColor = Me.colB      'キャンセル時に背景色を戻す
        Me.btnVolCut.ForeColor = Me.colF      'キャンセル時に文字色を戻す

        If blnTuukoku = False Then Exit Function

        ' Lets the colour change paint before the fade loop begins.
        Await Task.Yield()   '描画を反映

        If Me.MusicPlayer.IsPlaying = True Then
            If Me.intVolCut > Me.MusicPlayer.Volume Then

                ' Raises volume by 1 every 30 ms up to intVolCut inclusive, e.g. 20 to 50 is 31
                ' steps, about 0.9 s. intVolCut must lie within the tbVolume range.
                For i As Integer = Me.MusicPlayer.Volume To Me.intVolCut
                    Me.MusicPlayer.Volume = i
                    Me.intNowVol = i
                    Me.tbVolume.Value = i
                    Await Task.Delay(30)
                Next

                Me.blnTuukoku = False
            End If

        End If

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

    End Function


    ''' <summary>
    ''' 競技結果システム（SQL Server）の SwimResult データベースへの接続文字列
    ''' </summary>
    Public Function SQL_ConnectionString(serverName As String) As String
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
            Return False
        End Try
    End Function

End Class
