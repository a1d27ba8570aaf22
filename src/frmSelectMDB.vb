' Lists the swim*.mdb files in a chosen folder and lets the user pick one, showing each file's
' number, 大会名１ and period. The chosen file's path is saved in My.Settings.ResultDataFileName
' before the form closes with OK. Load and the folder button both run ChangeData, which clears the
' grid and rescans. ChangeData yields after each row, so a second scan can start while one is
' still running, and the ScanNo counter stops the older one.
Imports System.Data.OleDb
Public Class frmSelectMDB
    Dim Mode As Short = 0
    ' Counts the scans, so that an older scan still running stops adding rows.
    Dim ScanNo As Integer = 0
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If DataGridView1.CurrentRow IsNot Nothing Then
            ' The hidden File column holds the row's full path. With no current row, the earlier
            ' setting stays and OK is still returned.
            My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString()
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim hit_test_info As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
        ' Only a double-click on a row chooses; a header or the empty area does not.
        If hit_test_info.RowIndex < 0 Then Exit Sub
        If DataGridView1.CurrentRow IsNot Nothing Then
            My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString()
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public Sub ShowDialog(ByVal intMode As Integer)
        Mode = intMode
        MyBase.ShowDialog()
    End Sub

    Private Async Sub frmSelectMDB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' DataGridView1のカラム構成を設定する。
        DataGridView1.Columns.Add("No", "No")
        DataGridView1.Columns.Add("大会名", "大会名")
        DataGridView1.Columns.Add("Date", "期間")
        DataGridView1.Columns.Add("File", "File")
        DataGridView1.Columns("No").Width = 30
        DataGridView1.Columns("大会名").Width = 300
        DataGridView1.Columns("Date").Width = 150
        ' File stays hidden; it carries each row's path for the close and double-click handlers.
        DataGridView1.Columns("File").Visible = False

        lblSelectedDirectory.Text = My.Settings.ResultFile

        Await ChangeData()

    End Sub

    Private Async Sub btnSelectDirectory_Click(sender As Object, e As EventArgs) Handles btnSelectDirectory.Click
        FolderBrowserDialog1.SelectedPath = lblSelectedDirectory.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            lblSelectedDirectory.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.ResultFile = FolderBrowserDialog1.SelectedPath
        End If

        ' Rescans even when the folder dialog is cancelled.
        Await ChangeData()
    End Sub

    Private Async Function ChangeData() As Task

        DataGridView1.Rows.Clear()
        ' Each call takes a new number, and the copy in thisScan is later compared with ScanNo to
        ' see whether a newer scan has begun.
        ScanNo += 1
        Dim thisScan As Integer = ScanNo

        If Not My.Computer.FileSystem.DirectoryExists(lblSelectedDirectory.Text) Then
            ' Only the label falls back to c:\; My.Settings.ResultFile keeps the missing path.
            lblSelectedDirectory.Text = "c:\"
        End If

        ' 追加するデータのタイトルの厚い場所から検索して追加する。
        For Each foundFileName As String In My.Computer.FileSystem.GetFiles(
                lblSelectedDirectory.Text, FileIO.SearchOption.SearchTopLevelOnly, "swim*.mdb")
            ' Any exception while opening or reading a file skips only that file, and the loop
            ' goes on.
            Try
                'Access2016用のOLE DBプロバイダーを使って接続
                Dim strConnect = "Provider=Microsoft.ACE.OLEDB.12.0;" &
                       "Data Source=" & foundFileName &
                       ";Persist Security Info=False"

                'データベースに接続
                Using conn As New OleDbConnection(strConnect)
                    conn.Open()

                    'SQLコマンド文字列
                    Dim sql As String = "SELECT 大会設定.* FROM 大会設定"

                    'OleDbCommandのインスタンス生成
                    Using cmd As New OleDbCommand(sql, conn)

                        'データの参照
                        Using reader As OleDbDataReader = cmd.ExecuteReader
                            If reader.HasRows Then
                                reader.Read()
                                ' Only the first settings row is read. For C:\data\swim07.mdb the
                                ' dot is at index 14, so Substring(12, 2) gives "07", which
                                ' becomes 7.
                                If reader("大会名１").ToString.Length > 0 And IsNumeric(foundFileName.Substring(foundFileName.LastIndexOf(".") - 2, 2)) Then
                                    Dim num As Integer = CInt(foundFileName.Substring(foundFileName.LastIndexOf(".") - 2, 2))
                                    ' 期間の文字列を作成。同じ日の場合は日付のみ、異なる場合は範囲を表示する。
                                    Dim srt_period As String
                                    ' Equal dates give one long date (format D). Otherwise the
                                    ' start is shown in long form, then "～", then the end as month
                                    ' and day (format M).
                                    If reader("始期間") = reader("終期間") Then
                                        srt_period = CDate(reader("始期間")).ToString("D")
                                    Else
                                        srt_period = CDate(reader("始期間")).ToString("D") & "～" & CDate(reader("終期間")).ToString("M")
                                    End If

                                    ' No is zero-padded two-digit text, so the closing text sort
                                    ' on that column orders 00 to 99 numerically.
                                    DataGridView1.Rows.Add(num.ToString("00"), reader("大会名１").ToString(), srt_period, foundFileName)
                                    ' Yielding lets a newer ChangeData clear the grid in the
                                    ' meantime. On resuming, a changed ScanNo makes this scan quit
                                    ' without adding or sorting.
                                    Await Task.Yield()
                                    If thisScan <> ScanNo Then Exit Function
                                End If
                            End If
                        End Using
                    End Using
                End Using

            Catch ex As Exception

            End Try
        Next foundFileName

        ' 1列目の項目でソートする。
        DataGridView1.Sort(DataGridView1.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)

    End Function
    ''' <summary>
    ''' Reruns the scan, and any scan still running stops.
    ''' </summary>
    Private Async Sub rdbVer5_CheckedChanged(sender As Object, e As EventArgs)
        Await ChangeData()
    End Sub
End Class
