''' <summary>
''' TrackBar that drops the listed mouse and key messages in WndProc and passes every other message
''' on unchanged.
''' </summary>
Public Class ReadOnlyTrackBar
    Inherits TrackBar
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' ユーザー操作イベント（クリック・ドラッグ・ホイール・キー）をブロック
        Select Case m.Msg
            Case &H201, &H202, &H203, &H204, &H205, &H206, &H207, &H208, &H209, &H20A, &H100, &H101
                ' Returning before MyBase.WndProc discards the message, so the native control
                ' never reacts to it.
                Return
        End Select
        MyBase.WndProc(m)
    End Sub
End Class
