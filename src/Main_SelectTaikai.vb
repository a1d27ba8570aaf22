' Dialog that lists the meets in the SwimResult database and returns the chosen meet number in
' TaikaiNo, with DialogResult OK. On load it checks the saved server and, if it cannot be reached,
' asks for another through Main_ServerSelect before reading the list. Double-clicking a row or
' pressing Button3 chooses the current row, and Button1 closes without a choice.
Imports Microsoft.Data.SqlClient
Public Class Main_SelectTaikai

    ''' <summary>
    ''' 選択された大会番号
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TaikaiNo As Integer = 0

    Private Sub Main_SelectTaikai_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'サーバー接続チェック
        If Main.CheckServerConnection(My.Settings.V6Servername) = False Then
            ' If the saved server cannot be reached, the operator picks another before the list is
            ' read. Closed without confirming one, this dialog closes as cancelled.
            With New Main_ServerSelect
                If .ShowDialog() <> DialogResult.OK Then
                    ' Setting DialogResult on the modal form ends ShowDialog with Cancel, so the
                    ' caller loads nothing.
                    Me.DialogResult = DialogResult.Cancel
                    Exit Sub
                End If
            End With
        End If

        '大会一覧を取得
        Call RefreshTaikai()

    End Sub

    ''' <summary>
    ''' 大会一覧を読み込み
    ''' </summary>
    Private Sub RefreshTaikai()

        Using SQLcon As New SqlConnection
            Using SQLCom As New SqlCommand
                SQLcon.ConnectionString = Main.SQL_ConnectionString(My.Settings.V6Servername)

                SQLCom.Connection = SQLcon
                ' Meets numbered 0 or below are left out, and the newest start date comes first.
                ' The period shows a single date when start and end match, and otherwise
                ' start～end.
                SQLCom.CommandText = "SELECT 大会番号 AS No,大会名１ AS 大会名,(CASE WHEN 始期間 = 終期間 THEN 始期間 ELSE 始期間 + '～' + 終期間 END) AS 期間 FROM 大会設定 WHERE 大会番号 > 0 ORDER BY 始期間 DESC"

                Dim dt As New DataTable

                Dim sda As New SqlDataAdapter(SQLCom)
                sda.Fill(dt)

                dgvTaikai.DataSource = dt

                With dgvTaikai
                    ' Widths and alignment go by column position, so they depend on the query's
                    ' column order: No, name, period.
                    .Columns(0).Width = 30
                    .Columns(1).Width = 400
                    .Columns(2).Width = 150

                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                End With

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' 選択せずに終了
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closing the modal form this way returns Cancel and leaves TaikaiNo unchanged.
        Me.Close()
    End Sub

    ''' <summary>
    ''' サーバー一覧を表示
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' This dialog is hidden while the server list is open and shown again afterwards. The meet
        ' list is reread only when a server was confirmed.
        Me.Visible = False

        With New Main_ServerSelect
            .ShowDialog()

            Me.Visible = True

            If .DialogResult = Windows.Forms.DialogResult.OK Then
                '大会一覧を再取得
                Call RefreshTaikai()
            End If
        End With

    End Sub

    ''' <summary>
    ''' ダブルクリックで選択
    ''' </summary>
    Private Sub DgvTaikai_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvTaikai.MouseDoubleClick

        ' Only a double-click on a row chooses; a header or the empty area does not.
        If dgvTaikai.HitTest(e.X, e.Y).RowIndex < 0 Then Exit Sub
        Call AfterTaikaiSelect()

    End Sub

    Private Sub AfterTaikaiSelect()
        If dgvTaikai.CurrentRow Is Nothing = False Then
            ' Cell 0 is the No column. A non-numeric value keeps the dialog open and leaves
            ' TaikaiNo unchanged.
            Dim NowVal = dgvTaikai.CurrentRow.Cells(0).Value

            If IsNumeric(NowVal) = True Then
                TaikaiNo = CInt(NowVal)

                'OK押下
                Me.DialogResult = DialogResult.OK

                '閉じる
                Me.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' 選択
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call AfterTaikaiSelect()
    End Sub

End Class
