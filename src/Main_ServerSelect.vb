''' <summary>
''' A dialog that tests a typed SQL Server name, adding the \SQLEXPRESS instance when absent, and on
''' success saves it to settings and enables the OK button. Each check disables that button first,
''' so it is re-enabled only by a successful check. A saved name is checked automatically on load.
''' </summary>
Public Class Main_ServerSelect
    Private Sub CheckServerConnection_Click(sender As Object, e As EventArgs) Handles CheckServerConnection.Click
        Button2.Enabled = False
        tbxMessage.Visible = False
        Dim seekname As String = TbxServerName.Text
        ' The match ignores case, so "PC01" becomes "PC01\SQLEXPRESS" while "pc01\sqlexpress" is
        ' left as typed.
        If Not seekname.ToLower.Contains("\sqlexpress") Then
            seekname = seekname & "\SQLEXPRESS"
        End If
        If Main.CheckServerConnection(seekname) Then
            SuccessConnection(seekname)
        Else
            tbxMessage.Text = "Server Name = " & seekname & vbCrLf & "サーバーに接続できません！！！"
            tbxMessage.BackColor = Color.OrangeRed
            tbxMessage.Visible = True
        End If

    End Sub
    Private Sub SuccessConnection(ServerName As String)
        tbxMessage.Text = "Server Name = " & ServerName & vbCrLf & "サーバーとの接続に成功しました。"
        tbxMessage.BackColor = Color.LightSkyBlue
        tbxMessage.Visible = True
        Button2.Enabled = True
        ' Saving the name here lets the next load repeat the check automatically.
        My.Settings.V6Servername = ServerName
        My.Settings.Save()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ServerSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty saved name skips the automatic check and leaves the box for manual entry.
        If My.Settings.V6Servername.Length > 0 Then
            TbxServerName.Text = My.Settings.V6Servername
            CheckServerConnection_Click(sender, e)
        End If
    End Sub
End Class
